' Stand-in for the vendor's DIB display ActiveX control AxBIDISPLib.AxBIDisp, which does not exist
' on this machine: it paints the scanned image of the handle in hDib (0 shows nothing).

Imports System.ComponentModel

Namespace Global.AxBIDISPLib
    Public Class AxBIDisp
        Inherits Control
        Implements ISupportInitialize

        Private m_hDib As Integer

        ''' <summary>Accepted and ignored: the stand-in keeps no ActiveX state.</summary>
        Public Property OcxState As AxHost.State

        Public Property hDib As Integer
            Get
                Return m_hDib
            End Get
            Set(ByVal value As Integer)
                m_hDib = value
                Invalidate()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim img As Image = TryCast(AxBITWAINLib.HandleTable.GetObject(m_hDib), Image)
            If img IsNot Nothing Then e.Graphics.DrawImage(img, New Rectangle(0, 0, img.Width, img.Height))
        End Sub
    End Class
End Namespace
