Namespace My
    Partial Friend Class MyApplication
        ''' <summary>
        ''' The host form is disabled (its designer) and Mono ignores Close on a disabled form, so F1
        ''' could not end the program. It is enabled once the criteria screen's ShowDialog has ended
        ''' (its handle is destroyed then), so that the host's Close after ShowDialog ends the program;
        ''' a Close inside the criteria's modal loop would leave Mono's main loop waiting.
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            AddHandler gFrmプリント範囲.HandleDestroyed, Sub() Global.H2502MT.mFrmH2502MT.Enabled = True
        End Sub
    End Class
End Namespace
