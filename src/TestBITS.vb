' Prints each BITS job's name, bytes transferred out of total and owner, completes jobs that have
' transferred, and repeats until the job collection is empty.
Imports Microsoft.Msdn.Samples

Module TestBITS

    Sub Main()
        Dim bitsManager As New BITS.Manager()
        Dim bitsJob As BITS.Job
        Dim bitsJobProgress As BITS.JobProgress
        Dim jobListing As BITS.JobCollection

        Do
            ' Fetched anew each pass, as completed jobs drop out.
            jobListing = bitsManager.GetListofJobs()

            For Each bitsJob In jobListing

                bitsJobProgress = bitsJob.Progress()
                Console.WriteLine("{0} {1}/{2} ({3})", _
                    bitsJob.DisplayName, _
                    bitsJobProgress.BytesTransferred, _
                    bitsJobProgress.BytesTotal, _
                    bitsJob.GetOwnerName())

                ' Only jobs in the transferred state are completed; others are just printed.
                If bitsJob.State = BITS.JobState.TransferredState Then
                    bitsJob.Complete()
                End If

            Next

        Loop While jobListing.Count <> 0

        ' Keeps the console open until Enter.
        Console.ReadLine()

    End Sub

End Module
