Imports System.IO.Compression
Imports System.Media
Imports System.IO.Ports
Imports System.Security.AccessControl

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

End Class
