Imports BusinessObjects

Namespace DataBinding

Partial Public Class ObjectBindingForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' WithEvents is needed for the PositionChanged handler below.
    ''' </summary>
    Private WithEvents manager As System.Windows.Forms.CurrencyManager

    Dim persons As New ArrayList

    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(New ObjectBindingForm())
    End Sub

    Private Sub ObjectBindingForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        persons.Add(New Person("Joe", "Doe", #1/3/1960#, False))
        persons.Add(New Person("Robert", "Smith", #11/23/1962#, False))
        persons.Add(New Person("Ann", "Ross", #2/5/1965#, True))

        Me.InitializeBinding()
    End Sub

    ' Initialize binding
    Public Sub InitializeBinding()
        ' The form's BindingContext returns the same CurrencyManager for the same persons instance
        ' that the four bindings below use, so moving its Position moves every control together.
        manager = CType(Me.BindingContext(persons), CurrencyManager)
        Me.txtFirstName.DataBindings.Add("Text", persons, "FirstName")
        Me.txtLastName.DataBindings.Add("Text", persons, "LastName")
        Me.txtBirthDate.DataBindings.Add("Text", persons, "BirthDate")
        Me.chkMarried.DataBindings.Add("Checked", persons, "Married")
        manager.Refresh()
        Me.UpdateControls()
    End Sub

    ' Update the enable state of controls
    Public Sub UpdateControls()
        Me.btnFirst.Enabled = manager.Position > 0
        Me.btnPrevious.Enabled = manager.Position > 0
        Me.btnNext.Enabled = manager.Position < (manager.Count - 1)
        Me.btnLast.Enabled = manager.Position < (manager.Count - 1)
        ' With an empty list Position is -1 and Count 0, which gives "0 of 0" and disables all
        ' navigation.
        Me.lblRecord.Text = String.Format("{0} of {1}", manager.Position + 1, manager.Count)
    End Sub

    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click
        manager.Position = 0
    End Sub

    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
        ' UpdateControls disables this button at the first entry, which keeps the step in range.
        manager.Position -= 1
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        manager.Position += 1
    End Sub

    Private Sub btnLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLast.Click
        manager.Position = manager.Count - 1
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Check for out of range
        If manager.Position < 0 OrElse manager.Position >= manager.Count Then Exit Sub

        ' Stay in the same record; when the last one goes, step back before it is deleted, so that
        ' Position never points past the shortened list.
        Dim index As Integer = manager.Position
        manager.Position = Math.Min(index, manager.Count - 2)

        ' Delete the item
        manager.RemoveAt(index)
        ' An ArrayList raises no change notice, so the bound controls are refreshed here.
        manager.Refresh()

        ' Called directly because the clamp can leave Position unchanged, so PositionChanged need
        ' not fire even though Count dropped.
        Me.UpdateControls()
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        persons.Add(New Person("", "", DateTime.Today, False))
        manager.Position = persons.Count - 1
        UpdateControls()
    End Sub

    Private Sub manager_PositionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles manager.PositionChanged
        Me.UpdateControls()
    End Sub
End Class

End Namespace
