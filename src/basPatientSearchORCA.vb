''' <summary>
''' Module fields are shared by the whole program and stay Nothing until a form assigns its
''' controls.
''' </summary>
Module basPatientSearchORCA
    Public objORCAPatientCode As TextBox
    Public objORCAPatientName, objORCAPatientKana, objORCAPatientSex, objORCAPatientBirthday As TextBox
    ''' <summary>
    ''' Sex also has a TextBox above.
    ''' </summary>
    Public objORCAPatientSex2 As ComboBox
    Public objORCAPatientZip, objORCAPatientAddress As TextBox
    Public objLBORCAPatientCode, objLBORCAPatientName, objLBORCAPatientKana, objLBORCAPatientSex, objLBORCAPatientBirthday As Label
    Public objLBORCAPatientZip, objLBORCAPatientAddress, objLBORCAPatientTel, objLBORCAPatientemail As Label
End Module
