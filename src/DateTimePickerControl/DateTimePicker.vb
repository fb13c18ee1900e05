Namespace DateTimePickerControl
''' <summary>
''' The editor of Date columns: the framework's date picker, with its Value and ValueChanged.
''' </summary>
Public Class DateTimePicker
    Inherits System.Windows.Forms.DateTimePicker
End Class
End Namespace
