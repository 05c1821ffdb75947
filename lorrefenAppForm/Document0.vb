''' <summary>
''' A document kept in a file. Derived classes read and write the file; a new document has no file
''' until it is saved as one. With lock, the file is held open so that no other program writes it.
''' </summary>
Public MustInherit Class Document0
    Implements IDisposable

    Protected mFilestr As IO.FileStream
    Dim mLock As Boolean

    Protected Sub New(filepath As String, parent As Object, Optional lock As Boolean = False)
        _Parent = parent
        mLock = lock
        If filepath <> "" Then
            _FilePath = filepath
            _IsNamed = True
            If lock Then OpenFile(filepath)
            Read(filepath)
        Else
            _FilePath = "Untitled"
        End If
    End Sub

    Public ReadOnly Property Parent As Object
    Public ReadOnly Property FilePath As String
    ''' <summary>True once the document has a file: opened from one or saved as one.</summary>
    Public ReadOnly Property IsNamed As Boolean
    Public Property Modified As Boolean
    Public ReadOnly Property Disposed As Boolean

    Protected MustOverride Function Read(filepath As String) As Boolean
    Protected MustOverride Function Write(newfilelocation As String) As Boolean

    ''' <summary>Holds the file open for reading and writing. Nothing opens the document's own file.</summary>
    Protected Sub OpenFile(filepath As String)
        If filepath Is Nothing Then filepath = Me.FilePath
        mFilestr = New IO.FileStream(filepath, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.Read)
    End Sub

    Public Sub Save()
        Write(FilePath)
        Modified = False
    End Sub

    ''' <summary>
    ''' The new path is taken before Write runs, so that a held file is opened again at the new
    ''' place. If Write fails, the document keeps its old path.
    ''' </summary>
    Public Sub SaveAs(newfilelocation As String)
        Dim oldpath = FilePath
        _FilePath = newfilelocation
        Try
            Write(newfilelocation)
        Catch
            _FilePath = oldpath
            Throw
        End Try
        If mLock AndAlso mFilestr Is Nothing Then OpenFile(Nothing)
        _IsNamed = True
        Modified = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If mFilestr IsNot Nothing Then mFilestr.Close()
        mFilestr = Nothing
        _Disposed = True
    End Sub
End Class

''' <summary>
''' The open documents of an application. In SDI mode a new or opened document replaces the ones
''' open before; closing is left to the caller, who asks for saving first.
''' </summary>
Public MustInherit Class Document0s(Of T As Document0)
    Dim mDocs As New List(Of T)
    Dim mLock As Boolean
    Dim mActiveDocument As T

    Public Event ActiveDocumentChanged(NoContentChange As Boolean, previousActiveDoc As T)

    Sub New(SDI As Boolean, Extensions As String(), Optional lock As Boolean = False)
        _SDI = SDI
        _Extensions = Extensions
        mLock = lock
    End Sub

    Public ReadOnly Property SDI As Boolean
    Public ReadOnly Property Extensions As String()

    Public ReadOnly Property Count As Integer
        Get
            Return mDocs.Count
        End Get
    End Property

    ''' <summary>Every assignment raises ActiveDocumentChanged, with the document active before.</summary>
    Public Property ActiveDocument As T
        Get
            Return mActiveDocument
        End Get
        Set(value As T)
            Dim previous = mActiveDocument
            mActiveDocument = value
            RaiseEvent ActiveDocumentChanged(False, previous)
        End Set
    End Property

    Protected MustOverride Function NewDoc0(filepath As String, parent As Document0s(Of T), Optional lock As Boolean = False) As T

    Public Function NewDoc() As T
        Return Add(Nothing)
    End Function

    ''' <summary>A document that is open already is returned as it is.</summary>
    Public Function Open(filepath As String) As T
        Dim doc = mDocs.Find(Function(d) d.IsNamed AndAlso String.Equals(IO.Path.GetFullPath(d.FilePath), IO.Path.GetFullPath(filepath), StringComparison.OrdinalIgnoreCase))
        If doc IsNot Nothing Then Return doc
        Return Add(filepath)
    End Function

    ''' <summary>The document is made first, so a failure leaves the open ones as they are.</summary>
    Private Function Add(filepath As String) As T
        Dim doc = NewDoc0(filepath, Me, mLock)
        If SDI Then
            While mDocs.Count > 0
                Close(mDocs(0))
            End While
        End If
        mDocs.Add(doc)
        Return doc
    End Function

    ''' <summary>
    ''' When the active document closes, the last one opened becomes active, or Nothing when none
    ''' is left.
    ''' </summary>
    Public Sub Close(doc As T, Optional save As Boolean = False, Optional NoContentChange As Boolean = False)
        If save AndAlso doc.Modified Then doc.Save()
        mDocs.Remove(doc)
        doc.Dispose()
        If doc Is mActiveDocument Then
            mActiveDocument = mDocs.LastOrDefault()
            RaiseEvent ActiveDocumentChanged(NoContentChange, Nothing)
        End If
    End Sub
End Class
