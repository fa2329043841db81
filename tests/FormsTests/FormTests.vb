''' <summary>
''' Drives the two data-binding forms through their user interface with xUnit facts: each test shows
''' a form, clicks buttons or types into boxes by control name, and asserts the text, enabled state
''' and colors the form shows. The helpers pump Application.DoEvents after each action so binding
''' and focus events finish before assertions read control state. BrowsesAddsAndDeletes is one
''' script run against both forms, so both must start with the same three records and behave alike.
''' Each step relies on the record position the previous step left.
''' </summary>
Public Class FormTests

    ''' <summary>
    ''' Pumping events after Show lets the form's load and first binding run before any assertion;
    ''' the same form is returned for chaining.
    ''' </summary>
    Private Shared Function Open(ByVal form As Form) As Form
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>
    ''' Looks the button up among the form's top-level controls only, so a button inside a container
    ''' would not be found.
    ''' </summary>
    Private Shared Sub Click(ByVal form As Form, ByVal name As String)
        CType(form.Controls(name), Button).PerformClick()
        Application.DoEvents()
    End Sub

    Private Shared Function Text(ByVal form As Form, ByVal name As String) As String
        Return form.Controls(name).Text
    End Function

    ' Types into a box and moves the focus on, as a user leaving the box does.
    Private Shared Sub TypeAndLeave(ByVal form As Form, ByVal name As String, ByVal value As String)
        form.Controls(name).Focus()
        form.Controls(name).Text = value
        ' Moving the focus elsewhere and pumping events makes the box's leave and validation run,
        ' which is when its binding writes the text back.
        form.Controls("chkMarried").Focus()
        Application.DoEvents()
    End Sub

    Private Shared Sub BrowsesAddsAndDeletes(ByVal form As Form)
        Open(form)
        ' The first of the three seeded records is current, so Previous is disabled.
        Assert.Equal("1 of 3", Text(form, "lblRecord"))
        Assert.Equal("Joe", Text(form, "txtFirstName"))
        Assert.False(form.Controls("btnPrevious").Enabled)
        Click(form, "btnNext")
        Assert.Equal("2 of 3", Text(form, "lblRecord"))
        Assert.Equal("Smith", Text(form, "txtLastName"))
        Click(form, "btnLast")
        Assert.Equal("Ann", Text(form, "txtFirstName"))
        Assert.True(CType(form.Controls("chkMarried"), CheckBox).Checked)
        Assert.False(form.Controls("btnLast").Enabled)
        ' Add appends a record and makes it current: 3 records become 4, at position 4.
        Click(form, "btnAdd")
        Assert.Equal("4 of 4", Text(form, "lblRecord"))
        Click(form, "btnFirst")
        Click(form, "btnNext")
        ' Deleting record 2 of 4 leaves 3, and the record that followed it, Ann, moves up to
        ' position 2.
        Click(form, "btnDelete")
        Assert.Equal("2 of 3", Text(form, "lblRecord"))
        Assert.Equal("Ann", Text(form, "txtFirstName"))
        ' Deleting the last record moves back to the one before it, until the list is empty.
        Click(form, "btnLast")
        Click(form, "btnDelete")
        Assert.Equal("2 of 2", Text(form, "lblRecord"))
        Assert.Equal("Ann", Text(form, "txtFirstName"))
        Assert.Equal("Ross", Text(form, "txtLastName"))
        Assert.False(form.Controls("btnNext").Enabled)
        ' Two more deletes empty the list, and a delete on the empty list must not throw.
        Click(form, "btnDelete")
        Click(form, "btnDelete")
        Assert.Equal("0 of 0", Text(form, "lblRecord"))
        Assert.False(form.Controls("btnFirst").Enabled)
        Click(form, "btnDelete")
        form.Close()
    End Sub

    <Fact>
    Public Sub ComponentBindingFormBrowsesAddsAndDeletes()
        BrowsesAddsAndDeletes(New DataBinding.ComponentBindingForm())
    End Sub

    <Fact>
    Public Sub ObjectBindingFormBrowsesAddsAndDeletes()
        BrowsesAddsAndDeletes(New DataBinding.ObjectBindingForm())
    End Sub

    <Fact>
    Public Sub ComponentBindingFormFormatsAndParsesDatesAndNames()
        Dim form = Open(New DataBinding.ComponentBindingForm())
        Assert.Equal("03-01-1960", Text(form, "txtBirthDate"))
        ' Leaving the box untouched reads back the day-first text it shows, which keeps the date.
        form.Controls("txtBirthDate").Focus()
        form.Controls("chkMarried").Focus()
        Click(form, "btnNext")
        Click(form, "btnFirst")
        Assert.Equal("03-01-1960", Text(form, "txtBirthDate"))
        ' Navigating away and back proves the parsed date was stored, not just shown.
        TypeAndLeave(form, "txtBirthDate", "05-06-1970")
        Click(form, "btnNext")
        Click(form, "btnFirst")
        Assert.Equal("05-06-1970", Text(form, "txtBirthDate"))

        ' Blank text is stored as 9/9/9999 and shown blank again.
        TypeAndLeave(form, "txtBirthDate", "")
        Click(form, "btnNext")
        Click(form, "btnFirst")
        Assert.Equal("", Text(form, "txtBirthDate"))
        Assert.Contains("9999", Text(form, "lblDateValue"))

        ' A blank first name shows as a blue placeholder, which is never stored.
        Click(form, "btnAdd")
        Assert.Equal("<unknown>", Text(form, "txtFirstName"))
        Assert.Equal(Drawing.Color.Blue, form.Controls("txtFirstName").ForeColor)
        ' Typing the placeholder itself stores no name: back on the new record it shows blue
        ' again, while a real name on the first record shows black.
        TypeAndLeave(form, "txtFirstName", "<unknown>")
        Click(form, "btnFirst")
        Assert.Equal(Drawing.Color.Black, form.Controls("txtFirstName").ForeColor)
        Click(form, "btnLast")
        Assert.Equal("<unknown>", Text(form, "txtFirstName"))
        Assert.Equal(Drawing.Color.Blue, form.Controls("txtFirstName").ForeColor)
        form.Close()
    End Sub

End Class
