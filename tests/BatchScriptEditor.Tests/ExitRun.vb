Imports WindowsApplication1.My

' Exit ends the whole process, so Exit_ClosesTheWindowsAndEndsTheProgram starts this test
' assembly in a process of its own: it opens the editor from Form1, clicks Exit and prints each
' window that closes.
Module ExitRun
    Sub Main()
        MyProject.Forms.Form1.Show()
        MyProject.Forms.Form1.Button1.PerformClick()
        AddHandler MyProject.Forms.Form1.FormClosed, Sub() Console.WriteLine("Form1 closed")
        AddHandler MyProject.Forms.Form2.FormClosed, Sub() Console.WriteLine("Form2 closed")
        MyProject.Forms.Form2.ExitToolStripMenuItem.PerformClick()
        Console.WriteLine("still running")
    End Sub
End Module
