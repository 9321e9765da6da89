Module basKaniPass

    '(カレンダーマスク)フリー使用期間(日)
    Public intFreeDay As Integer = 14

    'Product_ID 前半・後半
    Public strProductID1 As String = ""
    Public strProductID2 As String = ""

    'パスワード変換方式 1:標準  2:カスタム１
    Public intPassHoushiki As Integer = 1

    'ホームページ　会員制ダウンロード先
    Public strMemberHP As String = ""

    '使用認証  -1:使用不可  0:試用  1:認証済み
    Public intUserComplet As Integer = -1

    'ローカルデバッグモード
    Public intDedbugMode As Integer = 0

    '開始コマンドライン
    Public strStartUpCommand As String = ""

End Module
