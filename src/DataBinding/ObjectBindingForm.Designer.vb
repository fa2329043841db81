Namespace DataBinding

Partial Public Class ObjectBindingForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFirstName As System.Windows.Forms.TextBox
    Friend WithEvents lblRecord As System.Windows.Forms.Label
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnLast As System.Windows.Forms.Button
    Friend WithEvents btnFirst As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtLastName As System.Windows.Forms.TextBox
    Friend WithEvents chkMarried As System.Windows.Forms.CheckBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents txtBirthDate As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.Container

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtBirthDate = New System.Windows.Forms.TextBox
        Me.btnLast = New System.Windows.Forms.Button
        Me.txtFirstName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnPrevious = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnFirst = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.lblRecord = New System.Windows.Forms.Label
        Me.txtLastName = New System.Windows.Forms.TextBox
        Me.chkMarried = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtBirthDate
        '
        Me.txtBirthDate.Location = New System.Drawing.Point(16, 112)
        Me.txtBirthDate.Name = "txtBirthDate"
        Me.txtBirthDate.Size = New System.Drawing.Size(192, 24)
        Me.txtBirthDate.TabIndex = 5
        Me.txtBirthDate.Text = ""
        '
        'btnLast
        '
        Me.btnLast.Location = New System.Drawing.Point(248, 168)
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(48, 32)
        Me.btnLast.TabIndex = 11
        Me.btnLast.Text = ">>"
        '
        'txtFirstName
        '
        Me.txtFirstName.Location = New System.Drawing.Point(16, 48)
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.Size = New System.Drawing.Size(192, 24)
        Me.txtFirstName.TabIndex = 1
        Me.txtFirstName.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(168, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "First Name"
        '
        'btnPrevious
        '
        Me.btnPrevious.Location = New System.Drawing.Point(64, 168)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(48, 32)
        Me.btnPrevious.TabIndex = 8
        Me.btnPrevious.Text = "<"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(168, 24)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Birth Date"
        '
        'btnFirst
        '
        Me.btnFirst.Location = New System.Drawing.Point(16, 168)
        Me.btnFirst.Name = "btnFirst"
        Me.btnFirst.Size = New System.Drawing.Size(48, 32)
        Me.btnFirst.TabIndex = 7
        Me.btnFirst.Text = "<<"
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(200, 168)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(48, 32)
        Me.btnNext.TabIndex = 10
        Me.btnNext.Text = ">"
        '
        'lblRecord
        '
        Me.lblRecord.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRecord.Location = New System.Drawing.Point(112, 168)
        Me.lblRecord.Name = "lblRecord"
        Me.lblRecord.Size = New System.Drawing.Size(88, 32)
        Me.lblRecord.TabIndex = 9
        Me.lblRecord.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtLastName
        '
        Me.txtLastName.Location = New System.Drawing.Point(232, 48)
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Size = New System.Drawing.Size(192, 24)
        Me.txtLastName.TabIndex = 3
        Me.txtLastName.Text = ""
        '
        'chkMarried
        '
        Me.chkMarried.Location = New System.Drawing.Point(232, 112)
        Me.chkMarried.Name = "chkMarried"
        Me.chkMarried.Size = New System.Drawing.Size(176, 16)
        Me.chkMarried.TabIndex = 6
        Me.chkMarried.Text = "Married"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(232, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(168, 24)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Last Name"
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(304, 168)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(48, 32)
        Me.btnDelete.TabIndex = 12
        Me.btnDelete.Text = "X"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(352, 168)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(48, 32)
        Me.btnAdd.TabIndex = 13
        Me.btnAdd.Text = "+"
        '
        'ObjectBindingForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 17)
        Me.ClientSize = New System.Drawing.Size(456, 213)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.chkMarried)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtBirthDate)
        Me.Controls.Add(Me.txtLastName)
        Me.Controls.Add(Me.txtFirstName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblRecord)
        Me.Controls.Add(Me.btnLast)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnPrevious)
        Me.Controls.Add(Me.btnFirst)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ObjectBindingForm"
        Me.Text = "Simple Data Binding"
        Me.ResumeLayout(False)

    End Sub

End Class

End Namespace
