''' <summary>The tests' assertions.</summary>
Module Check
    Sub Equal(ByVal expected As Object, ByVal actual As Object)
        ' Object.Equals also compares types, so a boxed Integer 2 never equals a Long 2 or "2".
        If Not Object.Equals(expected, actual) Then
            Throw New Exception("expected <" & CStr(expected) & "> but was <" & CStr(actual) & ">")
        End If
    End Sub
End Module
