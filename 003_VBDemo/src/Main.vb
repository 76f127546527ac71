' Starts the Engine, runs Form1 until its window closes, then stops the Engine.
Imports TelreTia.net.Library

Module Main

    <STAThread()> Sub Main()

        Call Engine.Start()

        Dim obj As New Form1
        Application.Run(obj)

        ' Reached only after Application.Run returns, once the form has closed.
        Call Engine.Stop()

    End Sub

End Module
