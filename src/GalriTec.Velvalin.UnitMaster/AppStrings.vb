' Placeholder for the program's hidden strings and type references. The real lookup tables are
' not part of these sources: GetString gives back no text and GetTypeHandle a neutral handle.
Namespace AppStrings

    Public NotInheritable Class StringLookup

        Public Shared Function GetString(index As Integer) As String
            Return String.Empty
        End Function

    End Class

End Namespace

Public NotInheritable Class TypeHandles

    Public Shared Function GetTypeHandle(token As Integer) As RuntimeTypeHandle
        Return GetType(Object).TypeHandle
    End Function

End Class
