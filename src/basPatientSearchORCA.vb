''' <summary>
''' Shared, module-wide state: the selected patient number (empty when none) and references to form
''' controls, each Nothing until assigned, so code must set them before use.
''' </summary>
Module basPatientSearchORCA
    ''' <summary>
    ''' 患者検索で選択された患者番号（選択なしは空白）
    ''' </summary>
    Public strNowORCAkanjyaCode As String = ""
    Public objORCAPatientCode As TextBox
    Public objORCAPatientName, objORCAPatientKana, objORCAPatientSex, objORCAPatientBirthday As TextBox
    ''' <summary>
    ''' Sex has a separate ComboBox reference besides the TextBox above.
    ''' </summary>
    Public objORCAPatientSex2 As ComboBox
    Public objORCAPatientZip, objORCAPatientAddress As TextBox
    Public objLBORCAPatientCode, objLBORCAPatientName, objLBORCAPatientKana, objLBORCAPatientSex, objLBORCAPatientBirthday As Label
    Public objLBORCAPatientZip, objLBORCAPatientAddress, objLBORCAPatientTel, objLBORCAPatientemail As Label
End Module
