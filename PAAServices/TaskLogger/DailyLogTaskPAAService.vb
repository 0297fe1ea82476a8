Namespace TaskLogger

    ''' <summary>Tasks that run at most once a day (table DailyTaskLog, one row per run).</summary>
    Public Class DailyLogTaskPAAService

        ''' <summary>True when the task has not been logged today.</summary>
        Public Shared Function CanBeRunned(taskId As String) As Boolean
            Return CInt(SQL.S(BdItem.Basico, "SELECT COUNT(*) FROM DailyTaskLog WHERE TaskId = @task AND Data = CURDATE()",
                              New SqlParameter("@task", taskId))) = 0
        End Function

        ''' <summary>Records a run of the task now.</summary>
        Public Shared Sub Log(taskId As String)
            SQL.X(BdItem.Basico, "INSERT INTO DailyTaskLog (TaskId, Data, Hora) VALUES (@task, CURDATE(), NOW())", New SqlParameter("@task", taskId))
        End Sub

    End Class

End Namespace
