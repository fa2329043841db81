Namespace BusinessObjects

''' <summary>
''' Plain holder of one person's names, birth date and married flag; every property is read-write,
''' so bound controls can write edits back.
''' </summary>
Public Class Person

    Public Sub New(ByVal firstName As String, ByVal lastName As String, ByVal birthDate As Date, ByVal married As Boolean)
        Me.FirstName = firstName
        Me.LastName = lastName
        Me.BirthDate = birthDate
        Me.Married = married
    End Sub

    Public Property FirstName As String
    Public Property LastName As String
    Public Property BirthDate As Date
    Public Property Married As Boolean

End Class

End Namespace
