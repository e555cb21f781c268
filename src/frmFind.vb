' This form has only its designer constructor and no code of its own.
Option Strict Off
Option Explicit On
Imports System.Windows.Forms

Public Class frmFind
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub
End Class
