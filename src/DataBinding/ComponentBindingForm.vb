Imports BusinessObjects

Namespace DataBinding

Public Class ComponentBindingForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private WithEvents manager As CurrencyManager


    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(New ComponentBindingForm())
    End Sub

    Private Sub ComponentBindingForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Persons.Add(New Person("Joe", "Doe", #1/3/1960#, False))
        Persons.Add(New Person("Robert", "Smith", #11/23/1962#, False))
        Persons.Add(New Person("Ann", "Ross", #2/5/1965#, True))

        InitializeBinding()

    End Sub

    Public Sub InitializeBinding()

        ' The manager must come from the same Persons object the designer bindings use, so that
        ' moving its Position moves every bound control.
        manager = CType(Me.BindingContext(Persons), CurrencyManager)

        'Format the data and link to data binding events.
        With txtBirthDate.DataBindings("Text")
            ' This relies on the Text binding added in InitializeComponent, which must exist
            ' before this handler is attached.
            AddHandler .Format, AddressOf DataFormat
            AddHandler .Parse, AddressOf DataParse
        End With

        'Link up the data format event to the binding events.
        With txtFirstName.DataBindings("Text")
            AddHandler .Format, AddressOf DataFormat2
            AddHandler .Parse, AddressOf DataParse2
        End With

        manager.Refresh()
        UpdateControls()

    End Sub

    ' Enable or disable the controls based upon the current position and update
    ' the "n of n" label.
    Public Sub UpdateControls()
        ' With an empty list Position is -1, so all four buttons disable and the label reads "0 of
        ' 0".
        btnFirst.Enabled = (manager.Position > 0)
        btnPrevious.Enabled = (manager.Position > 0)
        btnNext.Enabled = (manager.Position < manager.Count - 1)
        btnLast.Enabled = (manager.Position < manager.Count - 1)

        lblRecord.Text = String.Format("{0} of {1}", manager.Position + 1, manager.Count)
    End Sub

    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click
        manager.Position = 0
    End Sub

    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
        manager.Position -= 1
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        manager.Position += 1
    End Sub

    Private Sub btnLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLast.Click
        manager.Position = manager.Count - 1
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        If manager.Position >= 0 AndAlso manager.Position < manager.Count Then
            manager.RemoveAt(manager.Position)

            ' Adjust the position if necessary.
            manager.Position = Math.Min(manager.Position, manager.Count - 1)

            ' Deleting a middle row can leave Position unchanged, so PositionChanged may not fire
            ' even though Count changed.
            UpdateControls()
        End If

    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Persons.Add(New Person("", "", Date.Today, False))

        manager.Position = Persons.Count - 1
        UpdateControls()
    End Sub

    Private Sub manager_PositionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles manager.PositionChanged
        UpdateControls()
    End Sub

    Private Sub DataFormat(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)

        'Check for a specific value, otherwise show the date as dd-MM-yyyy.
        If e.Value.Equals(#9/9/9999#) Then
            ' The date 9/9/9999 stands for "no date" and shows as blank text; DataParse turns
            ' blank text back into the same date.
            e.Value = ""
        Else
            ' For example, 3 January 1960 shows as "03-01-1960".
            e.Value = String.Format("{0:dd-MM-yyyy}", e.Value)
        End If

    End Sub

    Private Sub DataParse(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)

        'Check for a blank value.
        If e.Value.Equals("") Then e.Value = #9/9/9999# Else e.Value = Date.ParseExact(e.Value, "dd-MM-yyyy", Nothing)

    End Sub

    Private Sub DataFormat2(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)

        'Check for a blank value.
        If e.Value.Equals("") Then

            ' This string must match the one in DataParse2, or the placeholder would be saved as a
            ' real first name.
            e.Value = "<unknown>"
            CType(sender, Binding).Control.ForeColor = Color.Blue
        Else

            'Reset the color
            CType(sender, Binding).Control.ForeColor = Color.Black
        End If

    End Sub

    Private Sub DataParse2(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)

        'Check for the placeholder value.
        If e.Value.Equals("<unknown>") Then e.Value = ""
    End Sub

End Class

End Namespace
