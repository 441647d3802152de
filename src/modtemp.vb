''' <summary>
''' Holds two module-level variables that any code in the project can read or change.
''' </summary>
Module modtemp
    Public StringVar As String
    Public GuidVar As Guid
End Module
