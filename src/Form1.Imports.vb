Imports System
Imports ExtensionMethods
Imports Aspose.words
Imports Aspose.Words.Tables
Imports Aspose.Words.Drawing
Imports System.Runtime.InteropServices.Marshal

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

End Class
