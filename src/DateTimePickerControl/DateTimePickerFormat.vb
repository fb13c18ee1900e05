' Lists two picker display formats, with Long zero and Short one.
Namespace DateTimePickerControl
Public Enum DateTimePickerFormat
    [Long] = 0
    [Short] = 1
End Enum
End Namespace
