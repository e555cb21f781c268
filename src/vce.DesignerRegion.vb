Option Strict Off
Option Explicit On 
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic
Partial Public Class vce
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
#End Region 
End Class
