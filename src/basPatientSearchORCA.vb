''' <summary>
''' Holds project-wide shared references to patient text boxes, a combo box and labels, so any code
''' can reach the same controls; each field stays Nothing until some caller assigns it.
''' </summary>
Module basPatientSearchORCA

    Public objORCAPatientCode As TextBox
    Public objORCAPatientName As TextBox
    Public objORCAPatientKana As TextBox
    Public objORCAPatientSex As TextBox
    ''' <summary>
    ''' Sex has two fields, a TextBox above and this ComboBox.
    ''' </summary>
    Public objORCAPatientSex2 As ComboBox
    Public objORCAPatientBirthday As TextBox
    Public objORCAPatientZip As TextBox
    Public objORCAPatientAddress As TextBox
    Public objLBORCAPatientCode As Label
    Public objLBORCAPatientName As Label
    Public objLBORCAPatientKana As Label
    Public objLBORCAPatientSex As Label
    Public objLBORCAPatientBirthday As Label
    Public objLBORCAPatientZip As Label
    Public objLBORCAPatientAddress As Label
    Public objLBORCAPatientTel As Label
    Public objLBORCAPatientemail As Label

End Module
