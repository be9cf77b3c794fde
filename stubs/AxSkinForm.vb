' Stand-in for the skin ActiveX control (AxACTIVESKINLib.AxSkinForm and ACTIVESKINLib.SkinObject),
' which cannot be had here. It renders no skin: it keeps the colour that a "BgColor <OLE colour> -"
' script gives each edge (Top, Bottom, Left, Right) and draws those edges as a frame on the panel
' that holds it.
Imports System.ComponentModel

Namespace ACTIVESKINLib

    Public Class SkinObject
        Friend Owner As AxACTIVESKINLib.AxSkinForm
        Friend Colour As Color = Color.Black
        Private ReadOnly m_Edges As New Dictionary(Of String, SkinObject)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>The named part of the skin, made on first use.</summary>
        Public Function FindObject(ByVal name As String) As SkinObject
            If Not m_Edges.ContainsKey(name) Then m_Edges(name) = New SkinObject With {.Owner = Owner}
            Return m_Edges(name)
        End Function

        ''' <summary>Runs "BgColor &lt;OLE colour&gt; -", which sets this part's colour.</summary>
        Public Sub ExecuteScript(ByVal script As String)
            Dim words As String() = script.Split(" "c)
            If words.Length > 1 AndAlso words(0).Equals("BgColor", StringComparison.OrdinalIgnoreCase) Then
                Colour = ColorTranslator.FromOle(Integer.Parse(words(1)))
                If Owner IsNot Nothing AndAlso Owner.Parent IsNot Nothing Then Owner.Parent.Invalidate()
            End If
        End Sub

        Friend Function Edge(ByVal name As String) As Color
            Dim part As SkinObject = Nothing
            If m_Edges.TryGetValue(name, part) Then Return part.Colour
            Return Color.Black
        End Function
    End Class

End Namespace

Namespace AxACTIVESKINLib

    Public Class AxSkinForm
        Inherits Control
        Implements ISupportInitialize

        Private Const EDGE As Integer = 3
        Private ReadOnly m_Skin As New ACTIVESKINLib.SkinObject()
        Private m_Frame As Control

        Public Property OcxState As AxHost.State
        Public Property SkinPath As String = ""

        Public ReadOnly Property SkinObject As ACTIVESKINLib.SkinObject
            Get
                Return m_Skin
            End Get
        End Property

        Public Sub New()
            m_Skin.Owner = Me
            Visible = False
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
            MyBase.OnParentChanged(e)
            If m_Frame IsNot Nothing Then RemoveHandler m_Frame.Paint, AddressOf PaintFrame
            m_Frame = Parent
            If m_Frame IsNot Nothing Then AddHandler m_Frame.Paint, AddressOf PaintFrame
        End Sub

        Private Sub PaintFrame(ByVal sender As Object, ByVal e As PaintEventArgs)
            Dim w As Integer = m_Frame.ClientSize.Width
            Dim h As Integer = m_Frame.ClientSize.Height
            Using top As New SolidBrush(m_Skin.Edge("Top")), bottom As New SolidBrush(m_Skin.Edge("Bottom")),
                  left As New SolidBrush(m_Skin.Edge("Left")), right As New SolidBrush(m_Skin.Edge("Right"))
                e.Graphics.FillRectangle(top, 0, 0, w, EDGE)
                e.Graphics.FillRectangle(bottom, 0, h - EDGE, w, EDGE)
                e.Graphics.FillRectangle(left, 0, 0, EDGE, h)
                e.Graphics.FillRectangle(right, w - EDGE, 0, EDGE, h)
            End Using
        End Sub
    End Class

End Namespace
