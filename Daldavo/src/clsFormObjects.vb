''' <summary>
''' Caches one instance of each application form and hands it out through one property per form.
''' Each getter builds its form on first read, and builds a replacement when the cached one has been
''' disposed. Callers therefore get a form that has not been disposed, and repeated reads share one
''' instance until it is disposed. Most setters store whatever instance the caller passes, which
''' places that form in the cache.
''' </summary>
Public Class clsFormObjects

    ''' <summary>
    ''' Each field holds the cached form for its property and stays Nothing until that property is
    ''' first read or assigned.
    ''' </summary>
    Private m_objAddFees As frmAddFees
    Private m_objAdjustTotal As frmAdjustTotal
    Private m_objArchive As frmArchive
    Private m_objDisbursements As frmDisbursements
    Private m_objFees As frmFees
    Private m_objImport As frmImport
    Private m_objInvoiceList As frmInvoiceList
    Private m_objMemberAddress As frmMemberAddress
    Private m_objOption As frmOptions
    Private m_objPassword As frmPassword
    Private m_objSplash As frmSplash


    Public Property AddFees() As frmAddFees
        Get
            ' Nothing means first use. IsDisposed catches a form that was shown with Show and then
            ' closed, which Windows Forms disposes and which cannot be shown again. A form closed
            ' after ShowDialog is not disposed, so this getter returns that same object with
            ' whatever state its controls still hold.
            If m_objAddFees Is Nothing Then
                m_objAddFees = New frmAddFees()
            ElseIf m_objAddFees.IsDisposed Then
                m_objAddFees = New frmAddFees()
            End If
            Return m_objAddFees
        End Get
        Set(ByVal Value As frmAddFees)
            ' Stores the given form unchecked; if Nothing or a disposed form is assigned, the next
            ' read of AddFees builds a new one.
            m_objAddFees = Value
        End Set
    End Property

    Public Property AdjustTotal() As frmAdjustTotal
        Get
            ' Same create-or-replace rule as AddFees, so any replacement starts from a freshly
            ' constructed frmAdjustTotal.
            If m_objAdjustTotal Is Nothing Then
                m_objAdjustTotal = New frmAdjustTotal()
            ElseIf m_objAdjustTotal.IsDisposed Then
                m_objAdjustTotal = New frmAdjustTotal()
            End If
            Return m_objAdjustTotal
        End Get
        Set(ByVal Value As frmAdjustTotal)
            m_objAdjustTotal = Value
        End Set
    End Property

    Public Property Archive() As frmArchive
        Get
            If m_objArchive Is Nothing Then
                m_objArchive = New frmArchive()
            ElseIf m_objArchive.IsDisposed Then
                m_objArchive = New frmArchive()
            End If
            Return m_objArchive
        End Get
        Set(ByVal Value As frmArchive)
            m_objArchive = Value
        End Set
    End Property

    Public Property Disbursements() As frmDisbursements
        Get
            If m_objDisbursements Is Nothing Then
                m_objDisbursements = New frmDisbursements()
            ElseIf m_objDisbursements.IsDisposed Then
                m_objDisbursements = New frmDisbursements()
            End If
            Return m_objDisbursements
        End Get
        Set(ByVal Value As frmDisbursements)
            m_objDisbursements = Value
        End Set
    End Property

    Public Property Fees() As frmFees
        Get
            ' Fees and AddFees are separate caches, so both forms can be open at once, and
            ' disposing one leaves the other cached.
            If m_objFees Is Nothing Then
                m_objFees = New frmFees()
            ElseIf m_objFees.IsDisposed Then
                m_objFees = New frmFees()
            End If
            Return m_objFees
        End Get
        Set(ByVal Value As frmFees)
            m_objFees = Value
        End Set
    End Property

    Public Property Import() As frmImport
        Get
            If m_objImport Is Nothing Then
                m_objImport = New frmImport()
            ElseIf m_objImport.IsDisposed Then
                ' New frmImport without parentheses calls the same parameterless constructor as
                ' New frmImport() above.
                m_objImport = New frmImport
            End If
            Return m_objImport
        End Get
        Set(ByVal Value As frmImport)
            m_objImport = Value
        End Set
    End Property

    Public Property InvoiceList() As frmInvoiceList
        Get
            If m_objInvoiceList Is Nothing Then
                m_objInvoiceList = New frmInvoiceList()
            ElseIf m_objInvoiceList.IsDisposed Then
                m_objInvoiceList = New frmInvoiceList()
            End If
            Return m_objInvoiceList
        End Get
        Set(ByVal Value As frmInvoiceList)
            m_objInvoiceList = Value
        End Set
    End Property

    Public Property MemberAddress() As frmMemberAddress
        Get
            If m_objMemberAddress Is Nothing Then
                m_objMemberAddress = New frmMemberAddress()
            ElseIf m_objMemberAddress.IsDisposed Then
                m_objMemberAddress = New frmMemberAddress()
            End If
            Return m_objMemberAddress
        End Get
        Set(ByVal Value As frmMemberAddress)
            m_objMemberAddress = Value
        End Set
    End Property

    Public Property Options() As frmOptions
        Get
            ' The backing field is m_objOption, not m_objOptions; the getter and the setter must
            ' both use it.
            If m_objOption Is Nothing Then
                m_objOption = New frmOptions()
            ElseIf m_objOption.IsDisposed Then
                m_objOption = New frmOptions()
            End If
            Return m_objOption
        End Get
        Set(ByVal Value As frmOptions)
            m_objOption = Value
        End Set
    End Property

    Public Property Password() As frmPassword
        Get
            ' Repeated reads while the password form is still alive return one instance, so values
            ' set on it persist between reads.
            If m_objPassword Is Nothing Then
                m_objPassword = New frmPassword()
            ElseIf m_objPassword.IsDisposed Then
                m_objPassword = New frmPassword
            End If
            Return m_objPassword
        End Get
        Set(ByVal Value As frmPassword)
            m_objPassword = Value
        End Set
    End Property

    Public Property Splash() As frmSplash
        Get
            ' A splash form that has been closed and disposed is rebuilt on the next read, like
            ' the other forms.
            If m_objSplash Is Nothing Then
                m_objSplash = New frmSplash()
            ElseIf m_objSplash.IsDisposed Then
                m_objSplash = New frmSplash()
            End If
            Return m_objSplash
        End Get
        Set(ByVal Value As frmSplash)
        End Set
    End Property

End Class
