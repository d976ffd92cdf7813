' Holds a private helper that returns the directory of the running assembly's file.
Imports System
Module temp

  Private Function ApplicationPath() As String
    Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
  End Function

End Module
