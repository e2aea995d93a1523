Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports TELTANORSystem.GUI.Controls
Imports System
Partial Public Class frmLBInfo
	Inherits System.Windows.Forms.Form

End Class
