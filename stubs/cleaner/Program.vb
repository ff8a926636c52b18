' Stands in for the cleaner program, which is not part of this project. Each start appends a line
' with its arguments to CCleaner.log beside the executable; then it waits until it is ended.
Module Program
    Sub Main(args As String())
        Dim log As String = IO.Path.Combine(AppContext.BaseDirectory, "CCleaner.log")
        IO.File.AppendAllText(log, Date.Now & " started " & String.Join(" ", args) & Environment.NewLine)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
