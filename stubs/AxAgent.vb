' Stand-in for the Microsoft Agent ActiveX control, a host (the Agent server draws characters on
' the desktop and speaks) that does not exist here. It holds only what frmMain calls.

Namespace Global.AxAgentObjects

Public Class AxAgent
    Inherits System.Windows.Forms.Control
    Implements System.ComponentModel.ISupportInitialize

    Public Property OcxState As System.Windows.Forms.AxHost.State
    Public ReadOnly Property Characters As New AgentObjects.AgentCharacters(Me)

    Public Event DragComplete(ByVal sender As Object, ByVal e As _AgentEvents_DragCompleteEvent)

    ' Called by a character's window when the mouse lets go after a drag.
    Friend Sub RaiseDragComplete()
        RaiseEvent DragComplete(Me, New _AgentEvents_DragCompleteEvent())
    End Sub

    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
    End Sub
End Class

Public Class _AgentEvents_DragCompleteEvent
End Class

End Namespace
