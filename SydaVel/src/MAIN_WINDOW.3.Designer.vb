Partial Class Main_Window
    Inherits System.Windows.Forms.Form

    Friend WithEvents isBACnet As System.Windows.Forms.CheckBox
    Public WithEvents BACDevType As System.Windows.Forms.ComboBox
    Friend WithEvents edManagementPhone As System.Windows.Forms.MaskedTextBox
    Friend WithEvents mskServiceProviderPhone As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtPhoneNumber As System.Windows.Forms.MaskedTextBox
    Public WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtLocalURL As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
End Class
