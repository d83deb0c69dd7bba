' Reads or writes a text file one line at a time, with the mode fixed when FileNameToOpen is
' assigned. OpenForWriting and CreateIt must be set first, because the FileNameToOpen setter reads
' them to choose how to open the stream. Failures are not thrown: they are saved in LastError, and
' WriteString or ReadLine return False or an empty string. Dispose releases whichever streams are
' open.
Imports System.IO
Imports System.Runtime.InteropServices

<ProgId("ClsScripting_NET.ClsScripting")>
    Public Class ClsScripting : Implements IDisposable

        Private mStream As FileStream
        Private mStreamReader As StreamReader
        Private mStreamWriter As StreamWriter
        Private mbOpenForWriting As Boolean
        ''' <summary>
        ''' When True, a missing file is allowed. Read mode uses OpenOrCreate, and write mode skips
        ''' the existence check.
        ''' </summary>
        Private mbCreateIt As Boolean
        Private msFilenameToOpen As String
        Private msLastError As String


        Public Sub New()
            msFilenameToOpen = String.Empty
            msLastError = String.Empty
        End Sub

        Public Property OpenForWriting() As Boolean
            Get
                OpenForWriting = mbOpenForWriting
            End Get
            Set(ByVal Value As Boolean)
                mbOpenForWriting = Value
            End Set
        End Property

        Public Sub CreateIt(ByVal value As Boolean)
            mbCreateIt = value
        End Sub

        Public Property FileNameToOpen() As String
            Get
                FileNameToOpen = msFilenameToOpen
            End Get
            Set(ByVal Value As String)
                ' Any reader or writer already open is closed before the new file is opened, so
                ' only one stream is ever active. An empty name only closes the old one.
                On Error GoTo Err_Let_FilenameToOpen

                msFilenameToOpen = Value
                If Not mStreamReader Is Nothing Then
                    mStreamReader.Close()
                    mStreamReader = Nothing
                End If
                If Not mStreamWriter Is Nothing Then
                    mStreamWriter.Close()
                    mStreamWriter = Nothing
                End If

                If Value <> "" Then
                    If mbOpenForWriting Then
                        If Not File.Exists(Value) And Not mbCreateIt Then
                            LastError = "File does not exist and mbCreateIt is False"
                            Exit Property
                        End If
                        ' Append keeps what is already in the file, and each write goes to the end
                        ' of it.
                        mStream = New FileStream(Value, FileMode.Append, FileAccess.Write)
                        mStreamWriter = New StreamWriter(mStream)
                    Else
                        mStream = New FileStream(Value, If(mbCreateIt, FileMode.OpenOrCreate, FileMode.Open), FileAccess.Read)
                        mStreamReader = New StreamReader(mStream)
                    End If
                End If
                ' A successful open clears any earlier error message.
                LastError = ""

                Exit Property

Err_Let_FilenameToOpen:
                LastError = Err.Description

            End Set
        End Property

        Public Property LastError() As String
            Get
                LastError = msLastError
            End Get
            Set(ByVal Value As String)
                msLastError = Value
            End Set
        End Property

        Public ReadOnly Property EndOfStream() As Boolean
            Get
                ' Only valid in read mode, because mStreamReader is Nothing after a file is opened
                ' for writing.
                EndOfStream = mStreamReader.EndOfStream
            End Get
        End Property

        ''' <summary>
        ''' Returns True when a line has been written. In read mode, or if an error is trapped, it
        ''' returns False and sets LastError.
        ''' </summary>
        Public Function WriteString(ByVal value As String) As Boolean
            WriteString = False
            On Error GoTo Err_WriteString
            If OpenForWriting Then
                mStreamWriter.WriteLine(value)
                WriteString = True
            Else
                WriteString = False
                LastError = "Cannot output to a input Stream"
            End If
            Exit Function

Err_WriteString:
            LastError = Err.Description

        End Function
        Public Function ReadLine() As String
            ReadLine = String.Empty
            On Error GoTo Err_ReadLine
            If OpenForWriting Then
                LastError = "Cannot Readline to an Output Stream"
            Else
                ' At the end of the file StreamReader.ReadLine returns Nothing, so the caller gets
                ' Nothing rather than an empty string.
                ReadLine = mStreamReader.ReadLine()
            End If
            Exit Function

Err_ReadLine:
            LastError = Err.Description
        End Function

        ''' <summary>
        ''' Assigning the same name again closes and reopens the file, so reading starts again from
        ''' the first line.
        ''' </summary>
        Public Sub ResetFile()
            FileNameToOpen = msFilenameToOpen
        End Sub
        Public Sub CloseStream()
            ' Resume Next lets each Close run even if a stream is Nothing or already closed.
            On Error Resume Next
            If Not mStreamReader Is Nothing Then
                mStreamReader.Close()
            End If
            If Not mStreamWriter Is Nothing Then
                mStreamWriter.Close()
            End If
            mStream.Close()
        End Sub

        ' IDisposable
        Private disposedValue As Boolean        ' To detect redundant calls

        ' IDisposable
        Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
            ' disposedValue makes sure the streams are disposed only on the first call; later
            ' calls do nothing.
            If Not Me.disposedValue Then
                If mStreamReader IsNot Nothing Then
                    mStreamReader.Dispose()
                End If
                If mStreamWriter IsNot Nothing Then
                    mStreamWriter.Dispose()
                End If
                If mStream IsNot Nothing Then
                    mStream.Dispose()
                End If
            End If
            Me.disposedValue = True
        End Sub

#Region " IDisposable Support "
        ' Do not change or add Overridable to these methods.
        ' Put cleanup code in Dispose(ByVal disposing As Boolean).
        Public Overloads Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class
