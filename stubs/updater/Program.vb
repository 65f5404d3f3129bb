' STAND-IN: the calling program's updater is not here. C_VB6_Interop starts it as
' "<app folder>\myOwn10-Key Update.exe" with /checknow or /silent; this plain replacement only
' appends the argument it was given, with the time, to "myOwn10-Key Update.log" beside itself,
' and exits.
Imports System.IO
Imports System.Reflection

Module Program
   Sub Main(ByVal Args() As String)
      Dim tExe As String = Assembly.GetEntryAssembly().Location
      Dim tLog As String = Path.Combine(Path.GetDirectoryName(tExe), Path.GetFileNameWithoutExtension(tExe) & ".log")
      File.AppendAllText(tLog, Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & String.Join(" ", Args) & Environment.NewLine)
   End Sub
End Module
