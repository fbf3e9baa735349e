' A ToolStripMenuItem that also holds a ContextMenuStrip, set and read through context.
Imports System.Windows.Forms
Public Class menuitem
    Inherits System.Windows.Forms.ToolStripMenuItem
    Private m_context As ContextMenuStrip

    Public Property context() As ContextMenuStrip
        Get
            Return m_context
        End Get
        Set(ByVal value As ContextMenuStrip)
            m_context = value
        End Set
    End Property
End Class
