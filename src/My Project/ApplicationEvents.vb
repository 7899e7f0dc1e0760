Namespace My
    Partial Friend Class MyApplication
        ''' <summary>
        ''' The host form is disabled (its designer) and Mono ignores Close on a disabled form, so F1
        ''' could not end the program. It is enabled once the criteria screen's ShowDialog has ended
        ''' (its handle is destroyed then), so that the host's Close after ShowDialog ends the program;
        ''' a Close inside the criteria's modal loop would leave Mono's main loop waiting.
        ''' For the same cause a definition file that does not parse could not end the program: Load
        ''' shows message 90 and asks Close, and Mono went on to Shown. The host is enabled for its Load,
        ''' so that this Close takes effect (FormClosed saves the settings and closes the database);
        ''' then the program ends at once, as Load ends it when the common start fails, since Mono
        ''' would still go on to Shown with the objects FormClosed has released.
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            Dim frmHost = Global.H2502MT.mFrmH2502MT
            AddHandler gFrmプリント範囲.HandleDestroyed, Sub() frmHost.Enabled = True
            Dim subEnd As FormClosedEventHandler = Sub(s, ev)
                                                       End
                                                   End Sub
            frmHost.Enabled = True
            AddHandler frmHost.FormClosed, subEnd
            AddHandler frmHost.Load, Sub()
                                         RemoveHandler frmHost.FormClosed, subEnd
                                         frmHost.Enabled = False
                                     End Sub
        End Sub

        ''' <summary>
        ''' The analysis screen is shown with ShowDialog and never disposed, and Mono makes it the owner
        ''' of a message box shown on it. As the process ends Mono finalizes the leftover forms in no
        ''' fixed order, and an owner whose fonts are already finalized, laid out again as its owned form
        ''' leaves it, threw a GDI+ exception (exit code 255). It is disposed here, while its fonts are
        ''' still alive; that releases its owned forms too.
        ''' </summary>
        Private Sub MyApplication_Shutdown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shutdown
            gFrm分析表示.Dispose()
        End Sub
    End Class
End Namespace
