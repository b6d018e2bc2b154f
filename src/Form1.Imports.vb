#Region "Imports"

Imports System
Imports System.Security
Imports System.Data.Common
Imports System.Drawing
Imports System.Drawing.FontStyle
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Data.SqlServerCe

#End Region

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "

#Region "Form Objects"

#End Region

#End Region

End Class
