' Stand-in for the Windows BITS service.
Namespace Global.Microsoft.Msdn.Samples.BITS
Public Enum JobState
    Transferring
    TransferredState
End Enum
Public Class JobProgress
    Public BytesTransferred, BytesTotal As Long
End Class
Public Class JobCollection
    Inherits List(Of Job)
    ' Copies, so Complete() can remove.
    Public Shadows Function GetEnumerator() As IEnumerator
        Return ToArray().GetEnumerator()
    End Function
End Class
Public Class Job
    Inherits JobProgress
    Public DisplayName, Owner As String, Listing As JobCollection
    Public Function Progress() As JobProgress
        BytesTransferred = Math.Min(BytesTransferred + 1024, BytesTotal)
        Return Me
    End Function
    Public Function GetOwnerName() As String
        Return Owner
    End Function
    Public Function State() As JobState
        Return If(BytesTransferred = BytesTotal, JobState.TransferredState, JobState.Transferring)
    End Function
    Public Sub Complete()
        Listing.Remove(Me)
    End Sub
End Class
Public Class Manager
    Public Function GetListofJobs() As JobCollection
        Dim jobs As New JobCollection
        For Each line In (Environ("BITS_JOBS") & "").Split(";"c, StringSplitOptions.RemoveEmptyEntries)
            Dim f = line.Split(","c)
            jobs.Add(New Job With {.DisplayName = f(0), .BytesTransferred = f(1), .BytesTotal = f(2), .Owner = f(3), .Listing = jobs})
        Next
        Return jobs
    End Function
End Class
End Namespace
