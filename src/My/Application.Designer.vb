Option Strict On
Option Explicit On


Namespace My
    
    'Makes Form1 the main form that My.MyApplication starts.
    Partial Friend Class MyApplication
        
        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ClicktoDial.Form1
            'Under Mono, the tray icon's finalizer, which End runs at exit, hangs off the UI thread.
            'The X server removes the icon as the program ends.
            Global.System.GC.SuppressFinalize(Global.ClicktoDial.Form1.CtD)
        End Sub
    End Class
End Namespace
