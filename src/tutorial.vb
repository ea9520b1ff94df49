' Declares the tutorial module with one parameterless public start routine.
Imports System.Windows.Forms
Module tutorial

  Public Sub start_tutorial()

  End Sub

End Module
