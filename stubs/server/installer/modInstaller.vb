' Stands in for the maintenance application's installer.exe, which the server stand-in serves and
' MainteApp downloads (frmDownload) and starts when a newer application is offered. It installs
' nothing: it appends one line (time, its own path, its arguments) to installer-ran.txt beside
' itself and exits 0.
Module modInstaller

    Function Main(ByVal args As String()) As Integer
        Dim self As String = Reflection.Assembly.GetExecutingAssembly().Location
        Dim record As String = IO.Path.Combine(IO.Path.GetDirectoryName(self), "installer-ran.txt")
        IO.File.AppendAllText(record, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & self & " " & String.Join(" ", args) & vbLf)
        Return 0
    End Function

End Module
