' Prepares the per-user data folders and loads shared texts at startup. Initialize seeds the
' user's folder under the Personal folder from a source file when neither Apptips.dat nor
' Holebatch.mdb exists there. It then compares the version stored in UserInfo.ini with the running
' assembly's version and, when they differ, creates the user subfolders and calls SyncFolders to
' copy files from the common application data tree. LoadTexts reads five files from SourceFolder
' into module-level strings. Both depend on the module values AppName, SourceFolder and
' AppDataDirectory, which must be set before they are called.
Option Strict Off
Option Explicit On
Imports System.IO

Partial Module AppSettings

#Region "Global Variable Declaration"
#Region "Files"
   '******************************************
   '*************File variable****************
   '******************************************
#Region "Diary Files"

#End Region
#End Region
#End Region


#Region "Public Procedures to set Variables"

   ''' <summary>
   ''' Reads the configuration and data files of the source folder into the global variables
   ''' </summary>
   Public Sub LoadTexts()
      ' Each file is read whole into its variable in this fixed order. An exception from any file
      ' jumps to the Catch, so the files after it are not read, while the earlier ones keep their
      ' text.
      Try
         ' Cleared before opening so that, if Hole.CFG cannot be opened, Database is left empty
         ' rather than holding text from an earlier call.
         Database = ""
         ' SourceFolder is joined to the file name with no separator, so it must end with a path
         ' separator; File.OpenText reads the file as UTF-8 text.
         Dim UserFileReader As StreamReader = File.OpenText(SourceFolder & "Hole.CFG")
         Database = UserFileReader.ReadToEnd()
         UserFileReader.Close()
         UserFileReader.Dispose()

         Charset = ""
         ' Holebatch.CFG goes into Charset, with the same clear-then-read pattern as above.
         Dim UserOptionsFileReader As StreamReader = File.OpenText(SourceFolder & "Holebatch.CFG")
         Charset = UserOptionsFileReader.ReadToEnd()
         UserOptionsFileReader.Close()
         UserOptionsFileReader.Dispose()

         Host = ""
         ' HOLEWORK.DAT goes into Host.
         Dim ListFileReader As StreamReader = File.OpenText(SourceFolder & "HOLEWORK.DAT")
         Host = ListFileReader.ReadToEnd()
         ListFileReader.Close()
         ListFileReader.Dispose()

         NoticeText = ""
         ' Apptips.DAT goes into NoticeText.
         Dim AppTipFileReader As StreamReader = File.OpenText(SourceFolder & "Apptips.DAT")
         NoticeText = AppTipFileReader.ReadToEnd()
         AppTipFileReader.Close()
         AppTipFileReader.Dispose()

         ManifestText = ""
         ' word.CFG goes into ManifestText and is the last file read.
         Dim WordFileReader As StreamReader = File.OpenText(SourceFolder & "word.CFG")
         ManifestText = WordFileReader.ReadToEnd()
         WordFileReader.Close()
         WordFileReader.Dispose()
      Catch ex As Exception
         ' Shows one critical message with the error text. The sub then returns normally, so
         ' callers get no sign that some variables are empty.
         MsgBox(StringDecoder.DecodeString("", 59613) & Err.Description, MsgBoxStyle.Critical)
      End Try
   End Sub

#End Region

   ''' <summary>
   ''' Copies the initial data file into the user's folder if the user's files are missing.
   ''' If the program version has changed, creates the user's folders, copies the shared files
   ''' and records the new version.
   ''' </summary>
   Public Sub Initialize()
      ' First pass: seeds the user's folder under the Personal folder. Any failure here is
      ' swallowed so that the version check below still runs.
      Try
         Dim driveno As String
         driveno = System.Convert.ToString(Environment.GetFolderPath(Environment.SpecialFolder.Personal))

         Dim NoUserFiles As Boolean
         ' True only when both Apptips.dat and Holebatch.mdb are missing; if either one exists,
         ' nothing is copied.
         NoUserFiles = Not File.Exists(driveno & "\" & "Sched_it" & AppName & "\" & "Apptips.dat") And Not File.Exists(driveno & "\" & "Sched_it" & AppName & "\" & "Holebatch.mdb")
         If NoUserFiles Then
            Dim destinationFile As String = driveno + "\" + "Sched_it" + AppName + "\" + "Holebatch.mdb"
            ' The source path is the Personal folder plus a decoded suffix.
            Dim sourceFile As String = driveno + StringDecoder.DecodeString("", 60266)
            Dim SourceExists As Boolean = File.Exists(sourceFile)
            ' The folder is created before the copy because File.Copy fails when the destination
            ' directory does not exist. CreateDirectory does nothing if the folder already exists.
            System.IO.Directory.CreateDirectory(driveno & "\" & "Sched_it" & AppName)
            ' If the source is absent, only the empty folder is left; an existing destination file
            ' would be overwritten.
            If SourceExists = True Then File.Copy(sourceFile, destinationFile, True)
         End If
      Catch ex As Exception
         '*Ignore  This Catch if the file cannot be copied
      End Try

      Try
         Dim driveno As String
         driveno = System.Convert.ToString(Environment.GetFolderPath(Environment.SpecialFolder.Personal))
         ' These reference folders under AppDataDirectory are created on every start, not only
         ' when the version changes.
         System.IO.Directory.CreateDirectory(AppDataDirectory & "\JallaTo Reference files")
         System.IO.Directory.CreateDirectory(AppDataDirectory & StringDecoder.DecodeString("!sv./vl]x", 60375))

         Dim RemoteAsm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
         Dim RemoteVer As System.Version = RemoteAsm.GetName.Version

         Dim UserInfo As IniFile = New IniFile(AppDataDirectory & "UserInfo.ini")
         Dim appVersion As String = UserInfo.ReadString("Version", "Version", StringDecoder.DecodeString("", 60944))

         If appVersion <> RemoteVer.ToString Then
            ' All user subfolders are created before SyncFolders because its File.Copy calls need
            ' the destination directories to exist.
            System.IO.Directory.CreateDirectory(driveno & "\" & "Sched_it" & AppName & "\" & "Sched_it")
            System.IO.Directory.CreateDirectory(driveno & "\" & "Sched_it" & AppName & StringDecoder.DecodeString("", 60991))
            System.IO.Directory.CreateDirectory(driveno & "\" & "Sched_it" & AppName & StringDecoder.DecodeString("", 57723))
            System.IO.Directory.CreateDirectory(driveno & "\" & "Sched_it" & AppName & StringDecoder.DecodeString("", 63343))
            System.IO.Directory.CreateDirectory(driveno & "\" & "Sched_it" & AppName & "\Options\")
            System.IO.Directory.CreateDirectory(driveno & "\" & "Sched_it" & AppName & StringDecoder.DecodeString("", 60501))
            System.IO.Directory.CreateDirectory(driveno & "\" & "Sched_it" & AppName & StringDecoder.DecodeString("", 59885))

            ' SyncFolders catches and reports its own errors, so the new version below is written
            ' even if some copies failed, and the next start will not retry them.
            SyncFolders()
            ' Recording the version makes the next start with the same build skip this block.
            UserInfo.WriteString("Version", "Version", RemoteVer.ToString)
            IniValue("Version", StringDecoder.DecodeString("", 63106)) = "16 bit Install"
         End If

         UserInfo = Nothing
         ' These empty files are created only when missing, so existing settings are never
         ' overwritten.
         If Not File.Exists(AppDataDirectory & "Printer.cfg") Then
            File.WriteAllText(AppDataDirectory & "Printer.cfg", "")
         End If
         If Not File.Exists(AppDataDirectory & "Options.cfg") Then
            File.WriteAllText(AppDataDirectory & "Options.cfg", "")
         End If
         If Not File.Exists(AppDataDirectory & "\JallaTo Reference files\MonitorNoMeetings.txt") Then
            File.WriteAllText(AppDataDirectory & "\JallaTo Reference files\MonitorNoMeetings.txt", "")
         End If
         If Not File.Exists(AppDataDirectory & "\JallaTo Reference files\MonitorIt.Cfg") Then
            File.WriteAllText(AppDataDirectory & "\JallaTo Reference files\MonitorIt.Cfg", "")
         End If
      Catch ex As Exception
         ' A failure stops the remaining steps of this block. If it occurs before the version is
         ' written, the setup runs again on the next start.
         MsgBox("Error occured updating files :-" & Err.Description)
      End Try
   End Sub

   ''' <summary>
   ''' Copies the files of the common application data folders into the user's folders
   ''' </summary>
   Private Sub SyncFolders()

      ' The source tree userno lies under CommonApplicationData, and the destination is the
      ' matching folder under the Personal folder. Four subfolders are handled in turn, each with
      ' its own copy rule.
      Try

         'Set up directories
         Dim driveno As String
         Dim userno As String
         userno = System.Convert.ToString(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)) & "\" & "Sched_it" & AppName & ""
         driveno = System.Convert.ToString(Environment.GetFolderPath(Environment.SpecialFolder.Personal))

         Dim UserOptionsDirectory As DirectoryInfo
         Dim UserFiles As FileInfo()
         Dim XFile As FileInfo

         '** Copy the files that don't exist in the user's folder yet
         UserOptionsDirectory = New DirectoryInfo(userno & "\Options\")
         ' GetFiles throws if the source folder does not exist. That exception reaches the outer
         ' Catch and skips all later folders.
         UserFiles = UserOptionsDirectory.GetFiles("*.*")
         For Each XFile In UserFiles
            ' The per-file Try reports a failed copy and moves on to the next file.
            Try
               ' Options files are copied only when absent, so the user's edited options are kept.
               If Not (File.Exists(driveno & "\" & "Sched_it" & AppName & "\Options\" & Path.GetFileName(XFile.FullName))) Then
                  '** copy file to user dir.
                  Dim FileSourceDest As String = userno & "\Options\" & Path.GetFileName(XFile.FullName)
                  File.Copy(FileSourceDest, driveno & "\" & "Sched_it" & AppName & "\Options\" & Path.GetFileName(XFile.FullName), True)
               End If
            Catch ex As Exception
               MsgBox("Error copying :'" & XFile.FullName & "To userdir. - " & Err.Description)
            End Try

         Next XFile

         Dim UserHoleWork12Directory As DirectoryInfo
         Dim UserHoleWork12Files As FileInfo()
         Dim HoleWork12File As FileInfo

         UserHoleWork12Directory = New DirectoryInfo(userno & StringDecoder.DecodeString("", 57723))
         UserHoleWork12Files = UserHoleWork12Directory.GetFiles("*.*")
         For Each HoleWork12File In UserHoleWork12Files
            Try
               If True Or (File.GetCreationTime(userno & StringDecoder.DecodeString("", 57723) & Path.GetFileName(HoleWork12File.FullName)) >= File.GetCreationTime(driveno & "\" & "Sched_it" & AppName & StringDecoder.DecodeString("", 57723) & Path.GetFileName(HoleWork12File.FullName))) Then
                  Dim FileSourceDest As String = userno & StringDecoder.DecodeString("", 57723) & Path.GetFileName(HoleWork12File.FullName)
                  ' Files in this folder are copied over the user's copies, with overwrite
                  ' enabled.
                  File.Copy(FileSourceDest, driveno & "\" & "Sched_it" & AppName & StringDecoder.DecodeString("", 57723) & Path.GetFileName(HoleWork12File.FullName), True)
               Else
                  'query with the user if they wish to continue
                  Dim mresponse As DialogResult
                  mresponse = MessageBox.Show("The program file (" & Path.GetFileName(HoleWork12File.FullName) & ") is newer than the User file - Overwrite User File?", StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                  If mresponse = Windows.Forms.DialogResult.Yes Then
                     Dim FileSourceDest As String = userno & StringDecoder.DecodeString("", 57723) & Path.GetFileName(HoleWork12File.FullName)
                     File.Copy(FileSourceDest, driveno & "\" & "Sched_it" & AppName & StringDecoder.DecodeString("", 57723) & Path.GetFileName(HoleWork12File.FullName), True)
                  End If
                  mresponse = DialogResult.None
               End If
            Catch ex As Exception
               MsgBox(StringDecoder.DecodeString("", 59451) & HoleWork12File.FullName & "To userdir. - " & Err.Description)
            End Try

         Next HoleWork12File

         Dim UserTemplatesDirectory As DirectoryInfo
         Dim UserTemplatesFiles As FileInfo()
         Dim TemplatesFile As FileInfo

         '** Copy all the files to the user's folder
         UserTemplatesDirectory = New DirectoryInfo(userno & StringDecoder.DecodeString("", 60501))
         ' Every file in this folder overwrites the user's copy, so user changes to these files
         ' are replaced on each version change.
         UserTemplatesFiles = UserTemplatesDirectory.GetFiles("*.*")
         For Each TemplatesFile In UserTemplatesFiles
            Try
               Dim FileSourceDest As String = userno & StringDecoder.DecodeString("", 60501) & Path.GetFileName(TemplatesFile.FullName)
               File.Copy(FileSourceDest, driveno & "\" & "Sched_it" & AppName & StringDecoder.DecodeString("", 60501) & Path.GetFileName(TemplatesFile.FullName), True)
            Catch ex As Exception
               MsgBox(StringDecoder.DecodeString("", 59451) & TemplatesFile.FullName & "To userdir. - " & Err.Description)
            End Try

         Next TemplatesFile

         Dim UserLogDirectory As DirectoryInfo
         Dim UserLogFiles As FileInfo()
         Dim LogFile As FileInfo

         '** Copy the files that don't exist in the user's folder yet
         UserLogDirectory = New DirectoryInfo(userno & StringDecoder.DecodeString("", 59885))
         UserLogFiles = UserLogDirectory.GetFiles("*.*")
         For Each LogFile In UserLogFiles
            Try
               ' As with Options, only files the user does not have yet are copied.
               If Not (File.Exists(driveno & "\" & "Sched_it" & AppName & StringDecoder.DecodeString("", 59885) & Path.GetFileName(LogFile.FullName))) Then
                  '** copy file to user dir.
                  Dim FileSourceDest As String = userno & StringDecoder.DecodeString("", 59885) & Path.GetFileName(LogFile.FullName)
                  File.Copy(FileSourceDest, driveno & "\" & "Sched_it" & AppName & StringDecoder.DecodeString("", 59885) & Path.GetFileName(LogFile.FullName), True)
               End If
            Catch ex As Exception
               MsgBox(StringDecoder.DecodeString("", 59451) & LogFile.FullName & "To userdir. - " & Err.Description)
            End Try

         Next LogFile

      Catch
         ' Catches errors outside the per-file handlers, such as a missing source folder, and ends
         ' the sync.
         MsgBox("An error occured :- " & Err.Description)
      End Try

   End Sub

End Module
