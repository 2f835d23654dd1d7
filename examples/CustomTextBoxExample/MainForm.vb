' The one short example program that hosts CustomTextBox: a form with a box of each InputType.
Public Class MainForm

    ''' <summary>
    ''' Windows Forms needs the UI thread to run in a single-threaded apartment.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        ' Blocks and pumps messages until this form closes.
        Application.Run(New MainForm())
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub MainForm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' Shown fires after the form first appears, so the balloon points at a box that is already
        ' visible.
        AlphaNumericBox.PopupBalloon("Type into each box; Enter or Tab moves on.", ToolTipIcon.Info, "Hint")
    End Sub

    Private Sub Box_OnVaidationError(ByVal _ErrorMsg As String) Handles _
        AlphaNumericBox.OnVaidationError, AlphabetsOnlyBox.OnVaidationError, CurrencyBox.OnVaidationError, CustomBox.OnVaidationError, DecimalNumericBox.OnVaidationError, EmailAddressBox.OnVaidationError, IntegerNumericBox.OnVaidationError, NormalBox.OnVaidationError, PhoneNumberBox.OnVaidationError, SerialNumberBox.OnVaidationError
        ' All ten boxes share this handler, so each new error replaces the previous one in the
        ' label.
        MessageLabel.Text = _ErrorMsg
    End Sub

End Class
