' Tree view node with one extra public Long field, NoOfFiles.
Imports System.Data.OleDb
Imports Leadtools
Imports Leadtools.Codecs
Imports Leadtools.WinForms

Public Class DirectoryNode
    Inherits TreeNode
    Public NoOfFiles As Long
End Class
