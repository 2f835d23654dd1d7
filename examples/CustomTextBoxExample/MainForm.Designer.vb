' The form as the form designer would write it: one CustomTextBox for each InputType, a disabled
' box and a label that shows the last validation message.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits Form

    Friend WithEvents AlphaNumericLabel As Label
    Friend WithEvents AlphaNumericBox As CustomTextBox.CustomTextBox
    Friend WithEvents AlphabetsOnlyLabel As Label
    Friend WithEvents AlphabetsOnlyBox As CustomTextBox.CustomTextBox
    Friend WithEvents CurrencyLabel As Label
    Friend WithEvents CurrencyBox As CustomTextBox.CustomTextBox
    Friend WithEvents CustomLabel As Label
    Friend WithEvents CustomBox As CustomTextBox.CustomTextBox
    Friend WithEvents DecimalNumericLabel As Label
    Friend WithEvents DecimalNumericBox As CustomTextBox.CustomTextBox
    Friend WithEvents EmailAddressLabel As Label
    Friend WithEvents EmailAddressBox As CustomTextBox.CustomTextBox
    Friend WithEvents IntegerNumericLabel As Label
    Friend WithEvents IntegerNumericBox As CustomTextBox.CustomTextBox
    Friend WithEvents NormalLabel As Label
    Friend WithEvents NormalBox As CustomTextBox.CustomTextBox
    Friend WithEvents PhoneNumberLabel As Label
    Friend WithEvents PhoneNumberBox As CustomTextBox.CustomTextBox
    Friend WithEvents SerialNumberLabel As Label
    Friend WithEvents SerialNumberBox As CustomTextBox.CustomTextBox
    Friend WithEvents DisabledLabel As Label
    Friend WithEvents DisabledBox As CustomTextBox.CustomTextBox
    Friend WithEvents MessageLabel As Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.AlphaNumericLabel = New Label()
        Me.AlphaNumericLabel.Location = New Point(12, 63)
        Me.AlphaNumericLabel.Text = "AlphaNumeric"
        Me.AlphaNumericBox = New CustomTextBox.CustomTextBox()
        Me.AlphaNumericBox.Location = New Point(130, 60)
        Me.AlphaNumericBox.Size = New Size(200, 20)
        Me.AlphaNumericBox.TabIndex = 0
        Me.AlphaNumericBox.InputType = CustomTextBox.CustomTextBox.KTB_INPUTTYPES_SETTINGS.AlphaNumeric
        Me.AlphaNumericBox.EnterFocusColor = Color.LightYellow
        Me.AlphaNumericBox.LeaveFocusColor = Color.Honeydew
        Me.AlphabetsOnlyLabel = New Label()
        Me.AlphabetsOnlyLabel.Location = New Point(12, 93)
        Me.AlphabetsOnlyLabel.Text = "AlphabetsOnly"
        Me.AlphabetsOnlyBox = New CustomTextBox.CustomTextBox()
        Me.AlphabetsOnlyBox.Location = New Point(130, 90)
        Me.AlphabetsOnlyBox.Size = New Size(200, 20)
        Me.AlphabetsOnlyBox.TabIndex = 1
        Me.AlphabetsOnlyBox.InputType = CustomTextBox.CustomTextBox.KTB_INPUTTYPES_SETTINGS.AlphabetsOnly
        Me.AlphabetsOnlyBox.EnterFocusColor = Color.LightYellow
        Me.AlphabetsOnlyBox.LeaveFocusColor = Color.Honeydew
        Me.CurrencyLabel = New Label()
        Me.CurrencyLabel.Location = New Point(12, 123)
        Me.CurrencyLabel.Text = "Currency"
        Me.CurrencyBox = New CustomTextBox.CustomTextBox()
        Me.CurrencyBox.Location = New Point(130, 120)
        Me.CurrencyBox.Size = New Size(200, 20)
        Me.CurrencyBox.TabIndex = 2
        Me.CurrencyBox.InputType = CustomTextBox.CustomTextBox.KTB_INPUTTYPES_SETTINGS.Currency
        Me.CurrencyBox.EnterFocusColor = Color.LightYellow
        Me.CurrencyBox.LeaveFocusColor = Color.Honeydew
        Me.CurrencyBox.Precision = CustomTextBox.CustomTextBox.KTB_PRECISION_SETTINGS.TwoDecimal
        Me.CustomLabel = New Label()
        Me.CustomLabel.Location = New Point(12, 153)
        Me.CustomLabel.Text = "Custom"
        Me.CustomBox = New CustomTextBox.CustomTextBox()
        Me.CustomBox.Location = New Point(130, 150)
        Me.CustomBox.Size = New Size(200, 20)
        Me.CustomBox.TabIndex = 3
        Me.CustomBox.InputType = CustomTextBox.CustomTextBox.KTB_INPUTTYPES_SETTINGS.Custom
        Me.CustomBox.EnterFocusColor = Color.LightYellow
        Me.CustomBox.LeaveFocusColor = Color.Honeydew
        Me.CustomBox.CustomInputTypeString = "0123456789ABCDEF"
        Me.CustomBox.RegularExpression = "^[0-9A-F]{6}$"
        Me.CustomBox.RegularExpressionErrorMessage = "Six hex digits expected"
        Me.DecimalNumericLabel = New Label()
        Me.DecimalNumericLabel.Location = New Point(12, 183)
        Me.DecimalNumericLabel.Text = "DecimalNumeric"
        Me.DecimalNumericBox = New CustomTextBox.CustomTextBox()
        Me.DecimalNumericBox.Location = New Point(130, 180)
        Me.DecimalNumericBox.Size = New Size(200, 20)
        Me.DecimalNumericBox.TabIndex = 4
        Me.DecimalNumericBox.InputType = CustomTextBox.CustomTextBox.KTB_INPUTTYPES_SETTINGS.DecimalNumeric
        Me.DecimalNumericBox.EnterFocusColor = Color.LightYellow
        Me.DecimalNumericBox.LeaveFocusColor = Color.Honeydew
        Me.DecimalNumericBox.Precision = CustomTextBox.CustomTextBox.KTB_PRECISION_SETTINGS.OneDecimal
        Me.EmailAddressLabel = New Label()
        Me.EmailAddressLabel.Location = New Point(12, 213)
        Me.EmailAddressLabel.Text = "EmailAddress"
        Me.EmailAddressBox = New CustomTextBox.CustomTextBox()
        Me.EmailAddressBox.Location = New Point(130, 210)
        Me.EmailAddressBox.Size = New Size(200, 20)
        Me.EmailAddressBox.TabIndex = 5
        Me.EmailAddressBox.InputType = CustomTextBox.CustomTextBox.KTB_INPUTTYPES_SETTINGS.EmailAddress
        Me.EmailAddressBox.EnterFocusColor = Color.LightYellow
        Me.EmailAddressBox.LeaveFocusColor = Color.Honeydew
        Me.EmailAddressBox.MandatoryField = True
        Me.EmailAddressBox.MandatoryColor = Color.MistyRose
        Me.IntegerNumericLabel = New Label()
        Me.IntegerNumericLabel.Location = New Point(12, 243)
        Me.IntegerNumericLabel.Text = "IntegerNumeric"
        Me.IntegerNumericBox = New CustomTextBox.CustomTextBox()
        Me.IntegerNumericBox.Location = New Point(130, 240)
        Me.IntegerNumericBox.Size = New Size(200, 20)
        Me.IntegerNumericBox.TabIndex = 6
        Me.IntegerNumericBox.InputType = CustomTextBox.CustomTextBox.KTB_INPUTTYPES_SETTINGS.IntegerNumeric
        Me.IntegerNumericBox.EnterFocusColor = Color.LightYellow
        Me.IntegerNumericBox.LeaveFocusColor = Color.Honeydew
        Me.NormalLabel = New Label()
        Me.NormalLabel.Location = New Point(12, 273)
        Me.NormalLabel.Text = "Normal"
        Me.NormalBox = New CustomTextBox.CustomTextBox()
        Me.NormalBox.Location = New Point(130, 270)
        Me.NormalBox.Size = New Size(200, 20)
        Me.NormalBox.TabIndex = 7
        Me.NormalBox.InputType = CustomTextBox.CustomTextBox.KTB_INPUTTYPES_SETTINGS.Normal
        Me.NormalBox.EnterFocusColor = Color.LightYellow
        Me.NormalBox.LeaveFocusColor = Color.Honeydew
        Me.NormalBox.AutoFormat = CustomTextBox.CustomTextBox.KTB_AUTOFORMAT_SETTINGS.TitleCase
        Me.PhoneNumberLabel = New Label()
        Me.PhoneNumberLabel.Location = New Point(12, 303)
        Me.PhoneNumberLabel.Text = "PhoneNumber"
        Me.PhoneNumberBox = New CustomTextBox.CustomTextBox()
        Me.PhoneNumberBox.Location = New Point(130, 300)
        Me.PhoneNumberBox.Size = New Size(200, 20)
        Me.PhoneNumberBox.TabIndex = 8
        Me.PhoneNumberBox.InputType = CustomTextBox.CustomTextBox.KTB_INPUTTYPES_SETTINGS.PhoneNumber
        Me.PhoneNumberBox.EnterFocusColor = Color.LightYellow
        Me.PhoneNumberBox.LeaveFocusColor = Color.Honeydew
        Me.SerialNumberLabel = New Label()
        Me.SerialNumberLabel.Location = New Point(12, 333)
        Me.SerialNumberLabel.Text = "SerialNumber"
        Me.SerialNumberBox = New CustomTextBox.CustomTextBox()
        Me.SerialNumberBox.Location = New Point(130, 330)
        Me.SerialNumberBox.Size = New Size(200, 20)
        Me.SerialNumberBox.TabIndex = 9
        Me.SerialNumberBox.InputType = CustomTextBox.CustomTextBox.KTB_INPUTTYPES_SETTINGS.SerialNumber
        Me.SerialNumberBox.EnterFocusColor = Color.LightYellow
        Me.SerialNumberBox.LeaveFocusColor = Color.Honeydew
        Me.SerialNumberBox.AutoFormat = CustomTextBox.CustomTextBox.KTB_AUTOFORMAT_SETTINGS.UpperCase
        Me.DisabledLabel = New Label()
        Me.DisabledLabel.Location = New Point(12, 363)
        Me.DisabledLabel.Text = "Disabled"
        Me.DisabledBox = New CustomTextBox.CustomTextBox()
        Me.DisabledBox.Location = New Point(130, 360)
        Me.DisabledBox.Size = New Size(200, 20)
        Me.DisabledBox.TabIndex = 10
        Me.DisabledBox.Text = "Not editable"
        Me.DisabledBox.DisabledBackColor = Color.LightGray
        Me.DisabledBox.DisabledForeColor = Color.DarkBlue
        Me.DisabledBox.Enabled = False
        Me.MessageLabel = New Label()
        Me.MessageLabel.Location = New Point(12, 395)
        Me.MessageLabel.Size = New Size(320, 20)
        Me.MessageLabel.ForeColor = Color.DarkRed
        Me.MessageLabel.Text = "No validation error yet"
        Me.Controls.Add(Me.AlphaNumericLabel)
        Me.Controls.Add(Me.AlphaNumericBox)
        Me.Controls.Add(Me.AlphabetsOnlyLabel)
        Me.Controls.Add(Me.AlphabetsOnlyBox)
        Me.Controls.Add(Me.CurrencyLabel)
        Me.Controls.Add(Me.CurrencyBox)
        Me.Controls.Add(Me.CustomLabel)
        Me.Controls.Add(Me.CustomBox)
        Me.Controls.Add(Me.DecimalNumericLabel)
        Me.Controls.Add(Me.DecimalNumericBox)
        Me.Controls.Add(Me.EmailAddressLabel)
        Me.Controls.Add(Me.EmailAddressBox)
        Me.Controls.Add(Me.IntegerNumericLabel)
        Me.Controls.Add(Me.IntegerNumericBox)
        Me.Controls.Add(Me.NormalLabel)
        Me.Controls.Add(Me.NormalBox)
        Me.Controls.Add(Me.PhoneNumberLabel)
        Me.Controls.Add(Me.PhoneNumberBox)
        Me.Controls.Add(Me.SerialNumberLabel)
        Me.Controls.Add(Me.SerialNumberBox)
        Me.Controls.Add(Me.DisabledLabel)
        Me.Controls.Add(Me.DisabledBox)
        Me.Controls.Add(Me.MessageLabel)
        Me.ClientSize = New Size(350, 430)
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "CustomTextBox example"
    End Sub

End Class
