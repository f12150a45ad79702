Namespace PDF_Splitter
    Public Class frmMain

        ''' <summary>
        ''' Closing the window during a save stops it: the save loops read CancellationStatus._Exit,
        ''' and the window waits until the save has stopped and said so.
        ''' </summary>
        Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
            If Me.SplitControl.SplitWorker.IsBusy Then
                CancellationStatus._Exit = True
                While Me.SplitControl.SplitWorker.IsBusy
                    System.Windows.Forms.Application.DoEvents()
                End While
            End If
        End Sub
    End Class
End Namespace
