<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Tests run one at a time because SendKeys types into whichever window is active, so two forms
''' shown at once would mix their keystrokes.
''' </summary>
Public Class NumberInputTests

    ' Shows a form that holds the box and a TextBox after it, sends each batch of keys on its
    ' own Timer tick, and gives back the control that has the focus at the end.
    Private Shared Function Typed(ByVal box As NumberInput, ByVal ParamArray batches As String()) As Control
        Dim form As New Form()
        Dim after As New TextBox() With {.Top = 30}
        form.Controls.AddRange({box, after})
        Dim timer As New Timer() With {.Interval = 300}
        Dim sent As Integer = 0
        Dim focused As Control = Nothing
        AddHandler timer.Tick,
            Sub()
                ' Each tick sends one batch, and one extra tick after the last batch gives the
                ' keys time to be handled before the focus is read.
                If sent < batches.Length Then
                    SendKeys.Send(batches(sent))
                    sent += 1
                Else
                    timer.Stop()
                    ' ActiveControl is read before Close, while the form still owns its controls.
                    focused = form.ActiveControl
                    form.Close()
                End If
            End Sub
        ' The timer starts only once the form is shown, so no keys are sent before it can take
        ' them.
        AddHandler form.Shown, Sub() timer.Start()
        ' Application.Run blocks until form.Close, so focused is set before it is returned.
        Application.Run(form)
        Return focused
    End Function

    <Fact>
    Public Sub TakesDigitsAndBackspaceOnly()
        Dim box As New NumberInput()
        ' Expected trace: letters, space and slash are dropped, {BS} removes the 4, and 1235 is
        ' shown as "1,235".
        Typed(box, "1a2 3/4{BS}5")
        Assert.Equal("1,235", box.Text)
    End Sub

    <Fact>
    Public Sub TakesOneDecimalPointOnlyWhenFloatInputIsOn()
        Dim box As New NumberInput()
        Typed(box, "1.5")
        Assert.Equal("15", box.Text)
        box = New NumberInput() With {.UseFloatInput = True}
        ' The second "." is expected to be dropped, giving 1.23.
        Typed(box, "1.2.3")
        Assert.Equal("1.23", box.Text)
    End Sub

    <Fact>
    Public Sub TakesMinusOnlyIntoAnEmptyBox()
        Dim box As New NumberInput()
        ' Only the first "-" lands in an empty box, so the later one is expected to be dropped.
        Typed(box, "-1-2")
        Assert.Equal("-12", box.Text)
        box = New NumberInput() With {.UseMinusInput = False}
        Typed(box, "-12")
        Assert.Equal("12", box.Text)
    End Sub

    <Fact>
    Public Sub EnterMovesToTheNextControl()
        Dim box As New NumberInput()
        ' Two batches let "3" arrive after Enter has moved the focus to the TextBox.
        Dim focused As Control = Typed(box, "12{ENTER}", "3")
        Assert.Equal("12", box.Text)
        Assert.IsType(Of TextBox)(focused)
        Assert.Equal("3", focused.Text)
        box = New NumberInput() With {.UseEnterKey = False}
        Assert.Same(box, Typed(box, "12{ENTER}", "3"))
        Assert.Equal("123", box.Text)
    End Sub

    <Fact>
    Public Sub ShowsThousandsSeparatorsWhileTyping()
        Dim box As New NumberInput()
        Typed(box, "1234567")
        Assert.Equal("1,234,567", box.Text)
        box = New NumberInput()
        ' After a backspace, 123 is expected back with no separator.
        Typed(box, "1234{BS}")
        Assert.Equal("123", box.Text)
        box = New NumberInput() With {.Use1000Comma = False}
        Typed(box, "1234567")
        Assert.Equal("1234567", box.Text)
    End Sub

    <Fact>
    Public Sub RoundsTypedDecimalsAndKeepsTheCaretAtTheEnd()
        Dim box As New NumberInput() With {.UseFloatInput = True}
        ' .567 is expected to round to two places, .57.
        Typed(box, "1234.567")
        Assert.Equal("1,234.57", box.Text)
    End Sub

    <Fact>
    Public Sub TextNoCommaReadsAndAssignsThePlainNumber()
        Dim box As New NumberInput() With {.TextNoComma = "1234567"}
        Assert.Equal("1,234,567", box.Text)
        Assert.Equal("1234567", box.TextNoComma)
    End Sub

    ''' <summary>
    ''' Text set in code keeps up to two given decimals and rounds longer ones, while a lone sign or
    ''' point stays and a blank becomes empty.
    ''' </summary>
    <Theory>
    <InlineData("1234.5", "1,234.5")>
    <InlineData("1234.50", "1,234.50")>
    <InlineData("-1234.567", "-1,234.57")>
    <InlineData("1234.", "1,234.")>
    <InlineData("-", "-")>
    <InlineData(".", ".")>
    <InlineData(" ", "")>
    Public Sub FormatsDecimalsToTheirSize(ByVal value As String, ByVal shown As String)
        Dim box As New NumberInput() With {.UseFloatInput = True, .Text = value}
        Assert.Equal(shown, box.Text)
    End Sub
End Class
