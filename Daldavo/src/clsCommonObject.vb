''' <summary>
''' Bundles a BL.clsGeneral and a Common.clsLocalSetting behind properties that construct each
''' object on first read, so whoever receives this holder works with the same shared instances as
''' the sender.
''' </summary>
Public Class clsCommonObject
    'Helper Class that hold multiple object in order to pass to another form more efficient
    Private m_objGeneral As BL.clsGeneral
    Private m_objLocalSetting As Common.clsLocalSetting

    Public Property General() As BL.clsGeneral
        Get
            If m_objGeneral Is Nothing Then
                m_objGeneral = New BL.clsGeneral()
            End If
            Return m_objGeneral
        End Get
        Set(ByVal Value As BL.clsGeneral)
            ' Assigning Nothing is allowed; the next read of General then builds a fresh
            ' clsGeneral rather than returning Nothing.
            m_objGeneral = Value
        End Set
    End Property

    Public Property LocalSetting() As Common.clsLocalSetting
        Get
            If m_objLocalSetting Is Nothing Then
                m_objLocalSetting = New Common.clsLocalSetting()
            End If
            Return m_objLocalSetting
        End Get
        Set(ByVal Value As Common.clsLocalSetting)
            m_objLocalSetting = Value
        End Set
    End Property
End Class
