Namespace PDF_Splitter
    Public Class frmMain

        ''' <summary>
        ''' Closing the window during a save stops it: the save loops read CancellationStatus._Exit,
        ''' and the window closes once the save has stopped and said so.
        ''' </summary>
        Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
            If Me.SplitControl.SplitWorker.IsBusy Then
                e.Cancel = True
                If Not CancellationStatus._Exit Then
                    AddHandler Me.SplitControl.SplitWorker.RunWorkerCompleted, Sub() Me.Close()
                End If
                CancellationStatus._Exit = True
            End If
        End Sub
    End Class
End Namespace
