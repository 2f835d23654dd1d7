' A TextBox that filters typed characters by a chosen input kind and checks and reformats its text
' when focus leaves. KeyPress drops characters the kind cannot hold and turns Enter into Tab. The
' Enter handler paints the focus color. On Leave the box flags an empty mandatory field, rounds
' numeric text, changes the letter case, then runs the custom pattern and the kind's own check.
' Each failure shows a balloon when ShowMessage is on, raises OnVaidationError and clears
' IsValidated. Setting Enabled through this class switches on owner drawing, so OnPaint draws the
' box in the disabled colors.
Imports System.ComponentModel
Imports System.Text.RegularExpressions

''' <summary>
''' The designer attribute makes OnVaidationError the event that a double-click on the control in
''' the form designer wires up.
''' </summary>
<DefaultEvent("OnVaidationError")> _
Public Class CustomTextBox
    Inherits TextBox

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        ' Runs the parameterless constructor first, so the container overload does the same setup
        ' and then registers the box with the container.
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows.Forms Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#Region "Events Defination"
    ''' <summary>
    ''' Raised with the same text the balloon would show, whether or not ShowMessage is on. Handlers
    ''' can therefore report errors themselves when the balloon is turned off.
    ''' </summary>
    Public Event OnVaidationError(ByVal _ErrorMsg As String)
#End Region

#Region "Designer Enumerations"

    ''' <summary>
    ''' EditorBrowsable Never hides this enum from IntelliSense, but it stays public because
    ''' InputType and the other properties are typed with it. The KeyPress and Leave handlers each
    ''' handle every member in their Select Case.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Public Enum KTB_INPUTTYPES_SETTINGS
        AlphaNumeric = 0
        AlphabetsOnly = 1
        Currency = 2
        Custom = 3
        DecimalNumeric = 4
        EmailAddress = 5
        IntegerNumeric = 6
        Normal = 7
        PhoneNumber = 8
        SerialNumber = 9
    End Enum

    ''' <summary>
    ''' Each member's value equals the number of decimal places Leave passes to FormatNumber, for
    ''' example TwoDecimal = 2.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Public Enum KTB_PRECISION_SETTINGS
        None = 0
        OneDecimal = 1
        TwoDecimal = 2
        ThreeDecimal = 3
    End Enum

    ''' <summary>
    ''' Leave applies this only to the AlphaNumeric, AlphabetsOnly, Custom, Normal and SerialNumber
    ''' input types.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Public Enum KTB_AUTOFORMAT_SETTINGS
        None = 0
        LowerCase = 1
        UpperCase = 2
        TitleCase = 3
    End Enum
#End Region

#Region " Local Variable Declarations here "

    ''' <summary>
    ''' These two colors are read only by OnPaint, which runs only while owner drawing is on, that
    ''' is, after the Enabled property of this class sets it to False.
    ''' </summary>
    Private m_DisabledBackColor As Color = SystemColors.Control
    Private m_DisabledForeColor As Color = SystemColors.GrayText

    Dim _mInputType As KTB_INPUTTYPES_SETTINGS = KTB_INPUTTYPES_SETTINGS.Normal
    Dim _mPrecision As KTB_PRECISION_SETTINGS = KTB_PRECISION_SETTINGS.None
    Dim _mAutoFormatStyle As KTB_AUTOFORMAT_SETTINGS = KTB_AUTOFORMAT_SETTINGS.None
    ''' <summary>
    ''' The focus and mandatory colors have no initializer, so they stay Color.Empty until the
    ''' designer or the caller sets them.
    ''' </summary>
    Dim _mEnterFocusColor As Color
    Dim _mLeaveFocusColor As Color
    ''' <summary>
    ''' Read only by the Custom branch of KeyPress, where a typed character is allowed only if it
    ''' appears in this string.
    ''' </summary>
    Dim _mCustomTypeString As String
    Dim _mMandatoryField As Boolean = False
    Dim _mMandatoryColor As Color
    ''' <summary>
    ''' A value of Nothing counts as empty in Leave, because VB string comparison treats Nothing as
    ''' equal to String.Empty, so no custom check runs.
    ''' </summary>
    Dim _mRegularExpression As String
    Dim _mRegularExpressionErrMsg As String
    Dim _mShowMsg As Boolean = True
    ''' <summary>
    ''' Written only by Leave and by the public setter. It starts False, so a box that has never
    ''' lost focus reads as not validated.
    ''' </summary>
    Dim _mIsValidated As Boolean = False
#End Region

#Region "Designer Properties"

    <EditorBrowsable(EditorBrowsableState.Always), _
    Category("Features"), _
    Description("Set or Gets TextBox Types as KTB_INPUTTYPES_SETTINGS")> _
    Public Property InputType() As KTB_INPUTTYPES_SETTINGS
        Get
            Return _mInputType
        End Get
        Set(ByVal value As KTB_INPUTTYPES_SETTINGS)
            ' Changing the type does not revalidate the text. The new type takes effect on the
            ' next keystroke or the next Leave.
            _mInputType = value
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always), _
    Category("Features"), _
    Description("Set or Get the color of the control when it receives focus")> _
    Public Property EnterFocusColor() As Color
        Get
            Return _mEnterFocusColor
        End Get
        Set(ByVal value As Color)
            _mEnterFocusColor = value
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always), _
    Category("Features"), _
    Description("Set or Get the color of the control when it lost focus")> _
    Public Property LeaveFocusColor() As Color
        Get
            Return _mLeaveFocusColor
        End Get
        Set(ByVal value As Color)
            _mLeaveFocusColor = value
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always), _
    Category("Features"), _
    Description("Set or Get custom control's Custom Input Type string format")> _
    Public Property CustomInputTypeString() As String
        Get
            Return _mCustomTypeString
        End Get
        Set(ByVal value As String)
            _mCustomTypeString = value
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always), _
    Category("Features"), _
    Description("Set or Get control's Auto Format Style as KTB_AUTOFORMAT_SETTINGS")> _
    Public Property AutoFormat() As KTB_AUTOFORMAT_SETTINGS
        Get
            Return _mAutoFormatStyle
        End Get
        Set(ByVal value As KTB_AUTOFORMAT_SETTINGS)
            _mAutoFormatStyle = value
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always), _
    Category("Features"), _
    Description("Set or Get controls mandatory status")> _
    Public Property MandatoryField() As Boolean
        Get
            Return _mMandatoryField
        End Get
        Set(ByVal value As Boolean)
            _mMandatoryField = value
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always), _
    Category("Features"), _
    Description("Set or Get the color of the control when the mandatory field is empty")> _
    Public Property MandatoryColor() As Color
        Get
            Return _mMandatoryColor
        End Get
        Set(ByVal value As Color)
            _mMandatoryColor = value
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always), _
    Category("Features"), _
    Description("Set or Get Number of decimal places")> _
    Public Property Precision() As KTB_PRECISION_SETTINGS
        Get
            Return _mPrecision
        End Get
        Set(ByVal value As KTB_PRECISION_SETTINGS)
            _mPrecision = value
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always), _
    Category("Features"), _
    Description("Set or Get Regular Expression for Custom Validation")> _
    Public Property RegularExpression() As String
        Get
            Return _mRegularExpression
        End Get
        Set(ByVal value As String)
            ' The pattern is compiled again on each Leave. Regex.IsMatch finds a match anywhere in
            ' the text unless the pattern itself uses ^ and $.
            _mRegularExpression = value
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always), _
    Category("Features"), _
    Description("Set or Get Regular Expression Validation Custom Error Message")> _
    Public Property RegularExpressionErrorMessage() As String
        Get
            Return _mRegularExpressionErrMsg
        End Get
        Set(ByVal value As String)
            _mRegularExpressionErrMsg = value
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always), _
    Category("Features"), _
    Description("Set or Get automatic validation error display status")> _
    Public Property ShowMessage() As Boolean
        Get
            Return _mShowMsg
        End Get
        Set(ByVal value As Boolean)
            _mShowMsg = value
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always), _
    Category("Features"), _
    Description("Set or Get controls validation status")> _
    Public Property IsValidated() As Boolean
        Get
            Return _mIsValidated
        End Get
        Set(ByVal value As Boolean)
            ' Callers can reset this flag, but the next Leave overwrites it whenever the text is
            ' non-empty or the field is mandatory.
            _mIsValidated = value
        End Set
    End Property

#End Region

#Region " Property Overriding "
    ''' <summary>
    ''' Overloads hides TextBox.Enabled by name instead of overriding it. Code that sets Enabled
    ''' through a TextBox or Control reference skips the SetStyle call, so owner drawing does not
    ''' change.
    ''' </summary>
    Overloads Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal Value As Boolean)
            ' Owner drawing is turned on exactly when the box is disabled. That is what makes the
            ' framework call OnPaint below with the disabled colors.
            Me.SetStyle(ControlStyles.UserPaint, Not Value)
            MyBase.Enabled = Value
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always), _
    Category("Features"), _
    Description("Background color when disabled")> _
    Public Property DisabledBackColor() As Color
        Get
            Return m_DisabledBackColor
        End Get
        Set(ByVal Value As Color)
            m_DisabledBackColor = Value
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always), _
    Category("Features"), _
    Description("Forecolor when disabled")> _
    Public Property DisabledForeColor() As Color
        Get
            Return m_DisabledForeColor
        End Get

        Set(ByVal Value As Color)
            m_DisabledForeColor = Value
        End Set
    End Property

#End Region


#Region "Custom Subs and Functions"

    <EditorBrowsable(EditorBrowsableState.Always), _
    Category("Features"), _
     Description("Calls to Show Controls Messages..")> _
    Public Sub PopupBalloon(ByVal _Message As String, Optional ByVal _TipIcon As ToolTipIcon = ToolTipIcon.Info, Optional ByVal _TipTitle As String = "Input Validation Error..!!")
        ' One balloon is made per box on the first call and is disposed with the box. It shows for
        ' 2000 ms at offset (20, -62) from the control's top-left corner, which places it above the box.
        Static _MsgBalloon As New ToolTip(components)
        With _MsgBalloon
            .IsBalloon = True
            .ToolTipTitle = _TipTitle
            .ToolTipIcon = _TipIcon
            .UseAnimation = True
            .UseFading = True
            ' Show is given the control, an (x, y) offset and a duration, so each call replaces
            ' the balloon's text, title and icon in place.
            .Show(_Message, Me, 20, -62, 2000)
        End With
    End Sub

#Region " Events "

    Private Sub OnTextBox_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Enter

        ' The box keeps this color until Leave sets the leave color or the mandatory color.
        Me.BackColor = _mEnterFocusColor

    End Sub
    Private Sub OnTextBox_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Leave

        ' Empty text skips all formatting and pattern checks. A mandatory box turns the mandatory
        ' color and is marked not validated. A non-mandatory empty box keeps its focus color and
        ' its previous IsValidated value.
        If Me.Text = String.Empty Then
            If MandatoryField = True Then
                Me.BackColor = _mMandatoryColor
                _mIsValidated = False
            End If
            Exit Sub
        Else

            If MandatoryField = True And Me.Text = String.Empty Then
                Me.BackColor = _mMandatoryColor
                _mIsValidated = False
            Else
                ' Non-empty text is marked validated here first. Every later check may reset the
                ' flag, so the result comes from the last check that runs.
                Me.BackColor = _mLeaveFocusColor
                _mIsValidated = True
            End If

            ' Only Currency and DecimalNumeric text that IsNumeric accepts is rounded. With
            ' TriState.False there are no digit-group separators. For example "1234.5" with
            ' TwoDecimal becomes "1234.50".
            If IsNumeric(Me.Text) = True And (_mInputType = KTB_INPUTTYPES_SETTINGS.Currency Or _mInputType = KTB_INPUTTYPES_SETTINGS.DecimalNumeric) Then
                Select Case (_mPrecision)
                    Case KTB_PRECISION_SETTINGS.OneDecimal

                        Me.Text = FormatNumber(Me.Text, 1, , , TriState.False)
                    Case KTB_PRECISION_SETTINGS.TwoDecimal

                        Me.Text = FormatNumber(Me.Text, 2, , , TriState.False)
                    Case KTB_PRECISION_SETTINGS.ThreeDecimal

                        Me.Text = FormatNumber(Me.Text, 3, , , TriState.False)
                    Case KTB_PRECISION_SETTINGS.None
                        ' Zero decimal places rounds to a whole number, so "12.7" becomes "13".
                        Me.Text = FormatNumber(Me.Text, 0, , , TriState.False)
                End Select
            End If

            ' Case is changed before the patterns run, so the checks below see the converted text.
            Select Case (_mInputType)
                Case KTB_INPUTTYPES_SETTINGS.AlphaNumeric, KTB_INPUTTYPES_SETTINGS.AlphabetsOnly, KTB_INPUTTYPES_SETTINGS.Custom, KTB_INPUTTYPES_SETTINGS.Normal, KTB_INPUTTYPES_SETTINGS.SerialNumber
                    Select Case _mAutoFormatStyle
                        Case KTB_AUTOFORMAT_SETTINGS.None
                            'Do Nothing
                        Case KTB_AUTOFORMAT_SETTINGS.UpperCase
                            Me.Text = Me.Text.ToUpper
                        Case KTB_AUTOFORMAT_SETTINGS.LowerCase
                            Me.Text = Me.Text.ToLower
                        Case KTB_AUTOFORMAT_SETTINGS.TitleCase
                            ' ProperCase raises the first letter of each word and lowers the rest,
                            ' so "john SMITH" becomes "John Smith".
                            Me.Text = StrConv(Me.Text, VbStrConv.ProperCase)
                    End Select
            End Select


            Dim RegExp As Regex

            ' The custom pattern runs before the type check. If it fails, Exit Sub skips the type
            ' check. If it passes, the type check can still clear the flag.
            If Not _mRegularExpression = String.Empty Then
                RegExp = New Regex(_mRegularExpression)
                If Not RegExp.IsMatch(Me.Text) Then
                    If _mShowMsg = True Then
                        PopupBalloon(_mRegularExpressionErrMsg, ToolTipIcon.Error)
                    End If
                    ' The custom error message is raised even when RegularExpressionErrorMessage
                    ' was never set.
                    RaiseEvent OnVaidationError(_mRegularExpressionErrMsg)
                    _mIsValidated = False
                    Exit Sub
                Else
                    _mIsValidated = True
                End If
            End If
            Select Case _mInputType
                Case KTB_INPUTTYPES_SETTINGS.IntegerNumeric

                    ' Accepts digits with at most one leading minus, so "-42" passes while "+42"
                    ' and "4.0" fail. KeyPress blocks the minus key for this type, so a signed
                    ' value only arrives by pasting or by setting Text in code.
                    RegExp = New Regex("^-[0-9]+$|^[0-9]+$")
                    If Not RegExp.IsMatch(Me.Text) Then
                        If _mShowMsg = True Then
                            PopupBalloon("Integers Values Expected..!!", ToolTipIcon.Error)
                        End If
                        RaiseEvent OnVaidationError("Integers Values Expected..!!")
                        _mIsValidated = False
                    Else
                        _mIsValidated = True
                    End If

                Case KTB_INPUTTYPES_SETTINGS.DecimalNumeric

                    ' Uses IsNumeric, not a pattern. By this point the text has already gone
                    ' through the FormatNumber rounding above.
                    If Not IsNumeric(Me.Text) Then
                        If _mShowMsg = True Then
                            PopupBalloon("Numeric Values Expected..!!", ToolTipIcon.Error)
                        End If
                        RaiseEvent OnVaidationError("Numeric Values Expected..!!")
                        _mIsValidated = False
                    Else
                        _mIsValidated = True
                    End If

                Case KTB_INPUTTYPES_SETTINGS.AlphabetsOnly

                    ' Allows only ASCII letters and spaces, so accented letters that Char.IsLetter
                    ' let through at KeyPress fail here.
                    RegExp = New Regex("^[a-zA-Z ]+$")
                    If Not RegExp.IsMatch(Me.Text) Then
                        If _mShowMsg = True Then
                            PopupBalloon("Alphabets Expected..!!", ToolTipIcon.Error)
                        End If
                        RaiseEvent OnVaidationError("Alphabets Expected..!!")
                        _mIsValidated = False
                    Else
                        _mIsValidated = True
                    End If

                Case KTB_INPUTTYPES_SETTINGS.AlphaNumeric

                    RegExp = New Regex("^[a-zA-Z0-9 ]+$")
                    If Not RegExp.IsMatch(Me.Text) Then
                        If _mShowMsg = True Then
                            PopupBalloon("AlphaNumeric Values Expected..!!", ToolTipIcon.Error)
                        End If
                        RaiseEvent OnVaidationError("AlphaNumeric Values Expected..!!")
                        _mIsValidated = False
                    Else
                        _mIsValidated = True
                    End If

                Case KTB_INPUTTYPES_SETTINGS.Currency

                    ' Allows digits and dots with an optional leading minus. Several dots still
                    ' match, for example "1.2.3", and this check does not limit the number of
                    ' decimal places.
                    RegExp = New Regex("^-[0-9\.]+$|^[0-9\.]+$")
                    If Not RegExp.IsMatch(Me.Text) Then
                        If _mShowMsg = True Then
                            PopupBalloon("Currency Expected..!!", ToolTipIcon.Error)
                        End If
                        RaiseEvent OnVaidationError("Currency Expected..!!")
                        _mIsValidated = False
                    Else
                        _mIsValidated = True
                    End If

                Case KTB_INPUTTYPES_SETTINGS.PhoneNumber

                    ' Only digits, parentheses, "+", "-" and spaces are allowed, and the match
                    ' covers the whole string.
                    RegExp = New Regex("^[0-9()+\- ]+$")
                    ' validate phone numbers throughout the string
                    If Not RegExp.IsMatch(Me.Text) Then
                        If _mShowMsg = True Then
                            PopupBalloon("Phone Number Expected..!!", ToolTipIcon.Error)
                        End If
                        RaiseEvent OnVaidationError("Phone Number Expected..!!")
                        _mIsValidated = False
                    Else
                        _mIsValidated = True
                    End If

                Case KTB_INPUTTYPES_SETTINGS.SerialNumber

                    ' Allows ASCII letters, digits, spaces and hyphens, for example "AB-1234 X".
                    RegExp = New Regex("^[a-zA-Z0-9 \-]+$")
                    If Not RegExp.IsMatch(Me.Text) Then
                        If _mShowMsg = True Then
                            PopupBalloon("Serial Number Expected..!!", ToolTipIcon.Error)
                        End If
                        RaiseEvent OnVaidationError("Serial Number Expected..!!")
                        _mIsValidated = False
                    Else
                        _mIsValidated = True
                    End If

                Case KTB_INPUTTYPES_SETTINGS.EmailAddress

                    RegExp = New Regex("^([\w-\.]+)@((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|(([\w-]+\.)+))([a-zA-Z]{2,4}|[0-9]{1,3})(\]?)$")
                    If Not RegExp.IsMatch(Me.Text) Then
                        If _mShowMsg = True Then
                            PopupBalloon("Invalid Email Address..!!", ToolTipIcon.Error)
                        End If
                        RaiseEvent OnVaidationError("Invalid Email Address..!!")
                        _mIsValidated = False
                    Else
                        _mIsValidated = True
                    End If

                Case KTB_INPUTTYPES_SETTINGS.Custom, KTB_INPUTTYPES_SETTINGS.Normal

                    ' This branch runs only after the empty-text early exit above, so here the
                    ' text is non-empty and the flag is set True.
                    If Me.Text = String.Empty Then
                        _mIsValidated = False
                    Else
                        _mIsValidated = True
                    End If

            End Select

        End If

    End Sub

    Private Sub OnTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        ' Enter moves focus to the next control, which fires Leave and its validation. The
        ' carriage return is a control character, so no type filter below blocks it.
        If e.KeyChar = vbCr Then SendKeys.Send("{TAB}")

        Select Case (_mInputType)
            Case KTB_INPUTTYPES_SETTINGS.IntegerNumeric

                ' Setting Handled drops the character before it reaches the text. Control
                ' characters such as Backspace pass, and so does Ctrl+V, which arrives as a
                ' control character. Pasted text is therefore filtered only by the Leave checks.
                If Not Char.IsDigit(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then
                    e.Handled = True
                End If

            Case KTB_INPUTTYPES_SETTINGS.DecimalNumeric

                If Not Char.IsDigit(e.KeyChar) And Not Char.IsControl(e.KeyChar) And Not e.KeyChar = "." Then
                    e.Handled = True
                End If
                ' These rules look at the whole text, not at the caret position. With "5" already
                ' present, a dot can still be typed in front of it, giving ".5".
                If Me.Text.Contains(".") And e.KeyChar = "." Then
                    ' if string contains "." and the keypressed == "." then Handled
                    e.Handled = True
                End If
                If Me.Text = String.Empty And e.KeyChar = "." Then
                    ' if the first character entered is "." invalid!
                    e.Handled = True
                End If

            Case KTB_INPUTTYPES_SETTINGS.AlphabetsOnly

                ' Letters and spaces can be typed, as the Leave pattern for this type accepts.
                If Not Char.IsLetter(e.KeyChar) And Not e.KeyChar = " " And Not Char.IsControl(e.KeyChar) Then
                    e.Handled = True
                End If

            Case KTB_INPUTTYPES_SETTINGS.AlphaNumeric

                If Not Char.IsLetterOrDigit(e.KeyChar) And Not e.KeyChar = " " And Not Char.IsControl(e.KeyChar) Then
                    e.Handled = True
                End If

            Case KTB_INPUTTYPES_SETTINGS.Currency

                If Not Char.IsDigit(e.KeyChar) And Not e.KeyChar = "." And Not e.KeyChar = "+" And Not e.KeyChar = "-" And Not Char.IsControl(e.KeyChar) Then
                    e.Handled = True
                End If
                If Me.Text.Contains(".") And e.KeyChar = "." Then
                    ' if string contains "." and the keypressed == "." then Handled
                    e.Handled = True
                End If
                ' A sign is allowed only as the first key pressed into empty text, and a dot
                ' cannot follow a lone sign. For example, typing "-", ".", "5", "." gives "-5.",
                ' because the first dot is rejected.
                If Me.Text.Contains("-") And e.KeyChar = "-" Then
                    e.Handled = True
                End If
                If Me.Text.Contains("+") And e.KeyChar = "+" Then
                    e.Handled = True
                End If
                If Me.Text = String.Empty And e.KeyChar = "." Then
                    ' if the first character entered is "." invalid!
                    e.Handled = True
                End If
                If e.KeyChar = "." And Me.Text.Length = 1 And (Me.Text = "+" Or Me.Text = "-") Then
                    e.Handled = True
                End If
                If Not Me.Text = String.Empty And e.KeyChar = "+" Then
                    e.Handled = True
                End If
                If Not Me.Text = String.Empty And e.KeyChar = "-" Then
                    e.Handled = True
                End If

            Case KTB_INPUTTYPES_SETTINGS.PhoneNumber

                ' Char.IsWhiteSpace also lets tabs and other spaces through, while the Leave
                ' pattern accepts only the plain space.
                If Not Char.IsDigit(e.KeyChar) And Not e.KeyChar = "-" And Not e.KeyChar = "(" And Not e.KeyChar = ")" And Not e.KeyChar = "+" And Not Char.IsWhiteSpace(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then
                    e.Handled = True
                End If
                ' Each of "(", ")" and "+" can be typed once, but nothing here checks their order.
                If Me.Text.Contains("(") And e.KeyChar = "(" Then
                    e.Handled = True
                End If
                If Me.Text.Contains(")") And e.KeyChar = ")" Then
                    e.Handled = True
                End If
                If Me.Text.Contains("+") And e.KeyChar = "+" Then
                    e.Handled = True
                End If

            Case KTB_INPUTTYPES_SETTINGS.Normal
                'Do Nothing

            Case KTB_INPUTTYPES_SETTINGS.EmailAddress
                ' Only a second "@" is blocked. All other characters pass and are checked by the
                ' email pattern on Leave.
                If Me.Text.Contains("@") And e.KeyChar = "@" Then
                    ' if only one arrobase is required then avoind  an second one!
                    e.Handled = True
                End If

            Case KTB_INPUTTYPES_SETTINGS.SerialNumber

                If Not Char.IsLetterOrDigit(e.KeyChar) And Not e.KeyChar = "-" And Not Char.IsWhiteSpace(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then
                    e.Handled = True
                End If

            Case KTB_INPUTTYPES_SETTINGS.Custom

                ' InStr returns 0 when the character is absent or when CustomInputTypeString is
                ' Nothing or empty. In that last case every non-control key is blocked. With
                ' "ABC", only A, B, C and control keys get through.
                If Not InStr(_mCustomTypeString, e.KeyChar.ToString) <> 0 And Not Char.IsControl(e.KeyChar) Then
                    e.Handled = True
                End If
        End Select

    End Sub

#End Region

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' This override does work only while owner drawing is on, which the Enabled setter turns
        ' on when the box is disabled.
        MyBase.OnPaint(e)
        Dim _Font As Font = Font

        Using b As SolidBrush = New SolidBrush(m_DisabledBackColor)
            ' Fills the whole client area so the disabled background covers whatever the base
            ' paint drew.
            e.Graphics.FillRectangle(b, ClientRectangle)
        End Using
        Using b As SolidBrush = New SolidBrush(m_DisabledForeColor)
            ' Draws the text from a single point at (-1, 1) in the disabled fore color. There is
            ' no clipping rectangle or scroll offset, so long text runs past the right edge.
            e.Graphics.DrawString(Text, Font, b, -1, 1)
        End Using

        Font = _Font

    End Sub

#End Region

End Class
