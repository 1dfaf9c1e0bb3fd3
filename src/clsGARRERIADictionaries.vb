''' <summary>
''' comboBoxItems carries a display string plus extra labels, an integer and a number, and shows
''' only strItem when a list control calls ToString. clsGARRERIAHashList wraps
''' NameObjectCollectionBase as a string-keyed store whose keys are case-insensitive by default; add
''' and replace both overwrite, and missing keys read as Nothing.
''' </summary>
Public Class comboBoxItems
    Public strItem As String
    Public strDescriptor As String
    Public strLabel As String
    Public itemData As Integer
    Public strExtraLabel As String
    Public strExtraLabel1 As String
    Public strExtraLabel2 As String
    Public x As Single

    Public Overrides Function ToString() As String
        Return strItem
    End Function

End Class

Public Class clsGARRERIAHashList
    Inherits Specialized.NameObjectCollectionBase
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Both this and replace call BaseSet, so adding an existing key overwrites its value instead
    ''' of raising an error or making a duplicate.
    ''' </summary>
    Public Sub add(key As String, value As Object)
        Me.BaseSet(key, value)
    End Sub

    Public Sub replace(key As String, value As Object)
        Me.BaseSet(key, value)
    End Sub

    Public Function values() As Collections.ICollection

        Return Me.BaseGetAllValues()

    End Function

    ''' <summary>
    ''' As the default property this reads a Boolean rather than the value, and a key stored with
    ''' Nothing reports False just like an absent key.
    ''' </summary>
    Default Public ReadOnly Property containsKey(ByVal key As String) As Boolean
        Get
            If Not Me.BaseGet(key) Is Nothing Then

                Return True

            End If

            Return False


        End Get
    End Property

    Public ReadOnly Property item(ByVal key As String) As Object
        Get

            Return Me.BaseGet(key)

        End Get
    End Property

    Public Sub Clear()
        Me.BaseClear()
    End Sub

End Class
