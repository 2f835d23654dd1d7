<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Raises the events that Windows Forms raises on a focused box, so each test runs the control's own
' handlers. The box sits on a form, as a host places it.
Public Class Probe
    Inherits Box
    ''' <summary>
    ''' Holds every message the box raises through OnVaidationError, in order, so tests can check
    ''' both count and wording.
    ''' </summary>
    Public Messages As New List(Of String)

    Sub New(ByVal type As Kind, Optional ByVal text As String = "")
        InputType = type
        Me.Text = text
        ' With ShowMessage False, failed checks still raise OnVaidationError, and the tests read
        ' those messages from Messages.
        ShowMessage = False
        ' The form is never shown; adding the box to it only gives the box a parent, as a host
        ' would.
        Call New Form().Controls.Add(Me)
        AddHandler OnVaidationError, Sub(m) Messages.Add(m)
    End Sub

    Function Press(ByVal key As Char) As Boolean
        Dim e As New KeyPressEventArgs(key)
        OnKeyPress(e)
        ' True means the key reaches the text, because the box's own KeyPress handler left Handled
        ' unset.
        Return Not e.Handled
    End Function

    Sub Focusing()
        ' Calls the protected handler directly, because real focus would need a shown window.
        OnEnter(EventArgs.Empty)
    End Sub

    Sub Leaving()
        OnLeave(EventArgs.Empty)
    End Sub

    Function Painted() As Bitmap
        Dim image As New Bitmap(Width, Height)
        Using g As Graphics = Graphics.FromImage(image)
            ' Paints into an off-screen bitmap of the box's size, so pixels can be checked without
            ' a display.
            OnPaint(New PaintEventArgs(g, ClientRectangle))
        End Using
        Return image
    End Function

    ReadOnly Property UserPainted() As Boolean
        Get
            ' GetStyle is protected, so this property tells the tests whether the control is
            ' drawing itself.
            Return GetStyle(ControlStyles.UserPaint)
        End Get
    End Property
End Class

Public Class CustomTextBoxTests

    ' Each type keeps its own keys and swallows the rest; control keys always pass.
    <Theory>
    <InlineData(Kind.AlphaNumeric, "", Nothing, "aZ9 ", "-.@")>
    <InlineData(Kind.AlphabetsOnly, "", Nothing, "aZ ", "9-.")>
    <InlineData(Kind.Currency, "", Nothing, "-+9", ".a")>
    <InlineData(Kind.Currency, "-", Nothing, "9", ".-+")>
    <InlineData(Kind.Currency, "1.5", Nothing, "0", ".-+")>
    <InlineData(Kind.Custom, "", "ABC", "AC", "aD1")>
    <InlineData(Kind.Custom, "", Nothing, "", "A1")>
    <InlineData(Kind.DecimalNumeric, "", Nothing, "9", ".a-")>
    <InlineData(Kind.DecimalNumeric, "1.2", Nothing, "3", ".")>
    <InlineData(Kind.EmailAddress, "a", Nothing, "@.-x", "")>
    <InlineData(Kind.EmailAddress, "a@b", Nothing, ".-x", "@")>
    <InlineData(Kind.IntegerNumeric, "", Nothing, "09", "-.a")>
    <InlineData(Kind.Normal, "", Nothing, "a-@!", "")>
    <InlineData(Kind.PhoneNumber, "", Nothing, "(+9- )", "a.")>
    <InlineData(Kind.PhoneNumber, "(1)+", Nothing, "9- ", "()+")>
    <InlineData(Kind.SerialNumber, "", Nothing, "aZ9- ", "._@")>
    Sub TypingKeepsOnlyTheKeysTheTypeAllows(type As Kind, text As String, custom As String, kept As String, swallowed As String)
        ' If CustomInputTypeString is Nothing, a Custom box swallows every printable key, as the
        ' second Custom row shows.
        Dim b As New Probe(type, text) With {.CustomInputTypeString = custom}
        ' Backspace is added to every kept list, so it must pass for every type even when the text
        ' already holds a '.', '@' or sign.
        For Each c As Char In kept & vbBack
            Assert.True(b.Press(c), "kept: " & c)
        Next
        ' Which keys are swallowed can depend on the text already there: for example, PhoneNumber
        ' takes '(', ')' and '+' only once, and an EmailAddress box refuses a second '@'.
        For Each c As Char In swallowed
            Assert.False(b.Press(c), "swallowed: " & c)
        Next
    End Sub

    <Fact>
    Sub FocusPaintsEnterAndLeaveColours()
        ' A Normal box holding text passes its checks, so only the focus colours change its
        ' background.
        Dim b As New Probe(Kind.Normal, "x") With {.EnterFocusColor = Color.Yellow, .LeaveFocusColor = Color.Green}
        b.Focusing()
        Assert.Equal(Color.Yellow, b.BackColor)
        b.Leaving()
        Assert.Equal(Color.Green, b.BackColor)
    End Sub

    <Fact>
    Sub EmptyMandatoryBoxIsMarkedAndEmptyOptionalBoxIsLeftAlone()
        ' IsValidated starts True, so the test can show Leave clearing it for an empty mandatory
        ' box.
        Dim b As New Probe(Kind.IntegerNumeric) With {.MandatoryField = True, .MandatoryColor = Color.Red, .IsValidated = True}
        b.Leaving()
        Assert.Equal(Color.Red, b.BackColor)
        Assert.False(b.IsValidated)
        Dim o As New Probe(Kind.IntegerNumeric) With {.EnterFocusColor = Color.Yellow, .IsValidated = True}
        o.Focusing()
        ' An empty optional box is neither marked nor given LeaveFocusColor; it keeps the colour
        ' Enter gave it, and IsValidated stays True.
        o.Leaving()
        Assert.Equal(Color.Yellow, o.BackColor)
        Assert.True(o.IsValidated)
        ' Emptiness on its own raises no message in either case.
        Assert.Empty(b.Messages.Concat(o.Messages))
    End Sub

    ' Only numeric text of Currency and DecimalNumeric boxes is rounded, with no grouping.
    <Theory>
    <InlineData(Kind.Currency, Box.KTB_PRECISION_SETTINGS.OneDecimal, "12.345", "12.3")>
    <InlineData(Kind.DecimalNumeric, Box.KTB_PRECISION_SETTINGS.TwoDecimal, "5", "5.00")>
    <InlineData(Kind.DecimalNumeric, Box.KTB_PRECISION_SETTINGS.None, "7.8", "8")>
    <InlineData(Kind.Currency, Box.KTB_PRECISION_SETTINGS.ThreeDecimal, "1234.5", "1234.500")>
    <InlineData(Kind.Currency, Box.KTB_PRECISION_SETTINGS.TwoDecimal, "1.2.3", "1.2.3")>
    <InlineData(Kind.Normal, Box.KTB_PRECISION_SETTINGS.TwoDecimal, "5", "5")>
    Sub LeaveRoundsToPrecision(type As Kind, precision As Box.KTB_PRECISION_SETTINGS, text As String, expected As String)
        ' OneDecimal turns 12.345 into 12.3, None turns 7.8 into 8, and TwoDecimal pads 5 to 5.00.
        ' 1234.5 gets no thousands separator, while text that is not a number, such as 1.2.3,
        ' stays as typed, as does any Normal box.
        Dim b As New Probe(type, text) With {.Precision = precision}
        b.Leaving()
        Assert.Equal(expected, b.Text)
    End Sub

    ' The text types are cased; the others keep their text.
    <Theory>
    <InlineData(Kind.Normal, Box.KTB_AUTOFORMAT_SETTINGS.UpperCase, "ab c", "AB C")>
    <InlineData(Kind.AlphaNumeric, Box.KTB_AUTOFORMAT_SETTINGS.LowerCase, "Ab C9", "ab c9")>
    <InlineData(Kind.SerialNumber, Box.KTB_AUTOFORMAT_SETTINGS.TitleCase, "aB cd9 eF", "Ab Cd9 Ef")>
    <InlineData(Kind.EmailAddress, Box.KTB_AUTOFORMAT_SETTINGS.UpperCase, "a@b.com", "a@b.com")>
    Sub LeaveAppliesAutoFormat(type As Kind, format As Box.KTB_AUTOFORMAT_SETTINGS, text As String, expected As String)
        ' TitleCase lowers the rest of each word, so "aB cd9 eF" becomes "Ab Cd9 Ef". An
        ' EmailAddress box ignores AutoFormat.
        Dim b As New Probe(type, text) With {.AutoFormat = format}
        b.Leaving()
        Assert.Equal(expected, b.Text)
    End Sub

    ' A failed own pattern raises its message and stops the type check; a match lets it run.
    <Fact>
    Sub OwnPatternFailsFirstAndStopsTheTypeCheck()
        ' "ab" fails both the own pattern and the integer check, so a single message shows the
        ' type check was skipped.
        Dim b As New Probe(Kind.IntegerNumeric, "ab") With {.RegularExpression = "^\d{3}$", .RegularExpressionErrorMessage = "Three digits"}
        b.Leaving()
        Assert.Equal({"Three digits"}, b.Messages)
        Assert.False(b.IsValidated)
        ' ^a matches "ab", so the type check runs and adds its own message.
        b.RegularExpression = "^a"
        b.Leaving()
        Assert.Equal({"Three digits", "Integers Values Expected..!!"}, b.Messages)
        b.Text = "123"
        b.RegularExpression = "^\d{3}$"
        ' Both checks now pass, and the message count stays at two.
        b.Leaving()
        Assert.True(b.IsValidated)
        Assert.Equal(2, b.Messages.Count)
    End Sub

    ' Each type's pattern on Leave, with the text that passes, the text that fails and its message.
    <Theory>
    <InlineData(Kind.IntegerNumeric, "-42", "+42", "Integers Values Expected..!!")>
    <InlineData(Kind.DecimalNumeric, "-4.2", "4.2.1", "Numeric Values Expected..!!")>
    <InlineData(Kind.AlphabetsOnly, "ab C", "ab9", "Alphabets Expected..!!")>
    <InlineData(Kind.AlphaNumeric, "ab 9", "ab-9", "AlphaNumeric Values Expected..!!")>
    <InlineData(Kind.Currency, "-1.5", "12a", "Currency Expected..!!")>
    <InlineData(Kind.PhoneNumber, "+1 (555)-0100", "555.0100", "Phone Number Expected..!!")>
    <InlineData(Kind.SerialNumber, "AB-12 C", "AB_12", "Serial Number Expected..!!")>
    <InlineData(Kind.EmailAddress, "jo.doe@mail.example.com", "jo@doe", "Invalid Email Address..!!")>
    <InlineData(Kind.Custom, "$#", Nothing, Nothing)>
    Sub LeaveChecksTextByType(type As Kind, good As String, bad As String, message As String)
        ' Each row starts from text that passes and then switches to text that fails. The Custom
        ' row only checks that "$#" passes.
        Dim b As New Probe(type, good)
        b.Leaving()
        Assert.True(b.IsValidated)
        Assert.Empty(b.Messages)
        If bad Is Nothing Then Return
        b.Text = bad
        b.Leaving()
        Assert.False(b.IsValidated)
        ' A failing Leave raises exactly one message.
        Assert.Equal({message}, b.Messages)
    End Sub

    ' Windows calls OnPaint once UserPaint is on; Mono never does, so the test calls it.
    <Fact>
    Sub DisabledBoxIsDrawnInDisabledColours()
        ' The large bold text leaves enough yellow pixels to count, and the fixed size decides
        ' where the background sample falls.
        Dim b As New Probe(Kind.Normal, "WWWW") With {.DisabledBackColor = Color.Navy, .DisabledForeColor = Color.Yellow, .Size = New Size(120, 30)}
        b.Font = New Font(FontFamily.GenericSansSerif, 16, FontStyle.Bold)
        ' Saved so the test can check that enabling the box again restores these colours.
        Dim back As Color = b.BackColor, fore As Color = b.ForeColor
        b.Enabled = False
        ' Disabling the box turns on UserPaint, so the box draws itself in the disabled colours.
        Assert.True(b.UserPainted)
        Dim image As Bitmap = b.Painted()
        ' The point (115, 25) lies near the bottom-right corner, past the text, so it shows only
        ' the background.
        Assert.Equal(Color.Navy.ToArgb(), image.GetPixel(115, 25).ToArgb())
        Dim ink As Integer = 0
        ' The text sits at the left, so more than 20 yellow pixels there means it was drawn in
        ' DisabledForeColor.
        For x As Integer = 0 To 60
            For y As Integer = 0 To 29
                If image.GetPixel(x, y).ToArgb() = Color.Yellow.ToArgb() Then ink += 1
            Next
        Next
        Assert.True(ink > 20, "text pixels: " & ink)
        b.Enabled = True
        ' Enabling the box turns UserPaint off again.
        Assert.False(b.UserPainted)
        Assert.Equal({back, fore}, {b.BackColor, b.ForeColor})
    End Sub

    <Fact>
    Sub ContainerDisposesTheBox()
        Dim owner As New Container()
        ' A box built with a container is disposed along with that container.
        Dim b As New Box(owner)
        owner.Dispose()
        Assert.True(b.IsDisposed)
    End Sub

End Class
