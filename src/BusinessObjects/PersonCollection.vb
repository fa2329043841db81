Namespace BusinessObjects

' The list of persons that ComponentBindingForm's designer creates and binds to; it raises
' ListChanged on Add and RemoveAt, so the bound controls follow.
Public Class PersonCollection
    Inherits System.ComponentModel.BindingList(Of Person)
End Class

End Namespace
