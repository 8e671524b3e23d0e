Imports System
Imports Cynobex.KasseninterfaceWin
Imports System.IO.Ports
Imports System.Data.OleDb
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Tables
Imports System.Management
Imports System.Net.NetworkInformation
Imports MigraDoc.Rendering
Imports System.Threading.Thread
Imports Cynobex.Bondrucker



Partial Public Class Kasse
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Parameterless Sub delegate. An instance can be passed to Control.Invoke or BeginInvoke to
    ''' run code on the thread that owns the form's controls.
    ''' </summary>
    Private Delegate Sub DelegateSub()
End Class
