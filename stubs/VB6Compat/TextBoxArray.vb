' Stand-in for Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray of .NET Framework's
' Microsoft.VisualBasic.Compatibility.dll, which Mono does not have: the component that the
' designer of frmSystemType creates (New TextBoxArray(components), BeginInit, EndInit).
' No text box is ever given an index in it, so it holds none.

Imports System.ComponentModel

''' <summary>
''' A VB6-style control array of text boxes, as a component of the form's container.
''' </summary>
Public Class TextBoxArray
    Inherits Component
    Implements ISupportInitialize

    Private m_Initializing As Boolean

    ''' <summary>
    ''' Creates the array and adds it to the form's component container.
    ''' </summary>
    Public Sub New(ByVal Container As IContainer)
        Container.Add(Me)
    End Sub

    ''' <summary>
    ''' The designer starts setting up the form's controls.
    ''' </summary>
    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        m_Initializing = True
    End Sub

    ''' <summary>
    ''' The designer has finished setting up the form's controls.
    ''' </summary>
    Public Sub EndInit() Implements ISupportInitialize.EndInit
        m_Initializing = False
    End Sub
End Class
