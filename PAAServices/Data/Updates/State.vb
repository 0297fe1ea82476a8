Namespace Data.Updates

    ''' <summary>What a numbered update did at this start.</summary>
    Public Enum State
        ''' <summary>The update ran now and was recorded.</summary>
        Ok = 0
        ''' <summary>The update had already run on this database.</summary>
        NothingToDo = 1
        ''' <summary>The update failed; the error is recorded and it runs again at the next start.</summary>
        Failed = 2
    End Enum

End Namespace
