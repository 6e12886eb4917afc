''' <summary>
''' The library's own strings, by number. They are kept from a reader and are not to be had
''' here: the ARes resource they would be looked up in ships with no entries, so every number
''' gives Nothing.
''' </summary>
Friend Module ResLib
    Friend Function GetString(ByVal n As Integer) As String
        Dim rm As New Resources.ResourceManager("BelreRo.ARes", GetType(ResLib).Assembly)
        Return rm.GetString(CStr(n))
    End Function
End Module
