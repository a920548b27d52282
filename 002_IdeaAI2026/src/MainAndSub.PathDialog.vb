' Returns a file path for the program to read or write, in one of two modes chosen by the module
' flag GBolTextFile. When that flag is False, no dialog appears: a reusable temporary file path is
' read from the user's registry settings, or created and stored there. When it is True, intSEL
' picks a preset that sets up the shared Open and Save dialogs on mdi2020.Instance with a title,
' starting name, default extension, filter and checks, then shows one of them. A confirmed choice
' is copied into both dialogs and returned; a cancel, a code with no preset, or an exception
' returns an empty string. Unless an exception occurs, the dialog branch ends by handing the Open
' dialog's file name to SeparatePathAndFile together with the module-level gstrGetPath and
' gstrGetFile.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.FileIO
Imports System.Drawing.Printing
Imports System.IO
Imports System.Data.OleDb
Imports System.Windows.Forms

Partial Module MainAndSub

    ' fstrGetPathName の intSEL に名前で渡す値（負数は保存ダイアログ）
    Public Enum fstrPathFlg As Integer
        ''' <summary>
        ''' Equals -10, so Case fstrPathFlg.FTEA in fstrGetPathName matches a caller passing either
        ''' this name or the bare number. Being negative, it selects a Save dialog preset for text
        ''' or CSV output with .txt as the default extension.
        ''' </summary>
        FTEA = -10  '先生順テキストデータの出力先
    End Enum

    ' パス名抽出関数
    Public Function fstrGetPathName(ByVal intSEL As Integer, ByRef strFilename As String) As String

        ' GBolTextFile chooses the mode. False skips every dialog and returns the temp file path
        ' whatever intSEL holds; True runs the dialog presets. Only the dialog branch sits inside
        ' the Try, so an exception raised while finding or creating the temp file goes straight to
        ' the caller.
        If Not GBolTextFile Then
            ' The temp path is kept between runs in the registry under the application's OPTION
            ' section, key TEMPPATH. A missing key yields an empty string, which the next test
            ' treats as needing a new file. TempFileN is module-level state, so other code can
            ' read the path last chosen here.
            TempFileN = GetSetting("ideaAI2026T", "OPTION", "TEMPPATH", "")
            ' A stored path is reused only while that file still exists, so one temp file serves
            ' many calls. Example: the first call finds no key, creates a file and stores its
            ' path; a second call reads the same path, finds the file and returns it unchanged; if
            ' the file is deleted in between, a new one is made.
            If TempFileN = "" OrElse System.IO.File.Exists(TempFileN) = False Then
                ' Path.GetTempFileName both names and creates a zero-byte file in the user's temp
                ' folder, which is why the existence check on the next call succeeds.
                TempFileN = Path.GetTempFileName
                ' An empty or "0" result switches to a fixed subfolder of the temp folder, where
                ' the program names and creates the file itself.
                If TempFileN = "" OrElse TempFileN = "0" Then 'Cドライブに書き込み権限がない場合、一時ファイルを作成できない。
                    ' Path.GetTempPath ends with a separator, so appending the folder name and a
                    ' trailing backslash gives a directory path ready for a file name to be
                    ' appended.
                    TempFileN = Path.GetTempPath & "Welsano" & "\"
                    ' CreateDirectory does nothing when the folder already exists, so repeated
                    ' fallbacks reuse the same folder.
                    System.IO.Directory.CreateDirectory(TempFileN)
                    ' GetRandomFileName only produces a name and creates nothing on disk, so the
                    ' file has to be made in the next step.
                    TempFileN = TempFileN & Path.GetRandomFileName()
                    ' Creating and at once closing a writer leaves an empty file on disk and
                    ' releases the handle, so File.Exists finds it on later calls and other code
                    ' can open it.
                    File.CreateText(TempFileN).Close()
                End If
            End If
            ' Written on every call in this mode, even when the stored path was reused, so the
            ' registry always holds the path this call returns.
            SaveSetting("ideaAI2026T", "OPTION", "TEMPPATH", TempFileN)
            fstrGetPathName = TempFileN
        Else
            ' The result and both globals are cleared before any dialog opens, so a cancel or a
            ' code with no matching Case leaves the return value empty.
            fstrGetPathName = ""
            ' gstrGetPath and gstrGetFile are module-level outputs; they are refilled at the end
            ' of the Try or by the Catch.
            gstrGetPath = ""
            gstrGetFile = ""
            ' Any exception in the dialog branch, such as an invalid path given to
            ' Path.GetDirectoryName, lands in the Catch, which returns an empty string just as a
            ' cancel does.
            Try

                ' Non-negative codes show the Open dialog, except 11, which shows Save; every
                ' negative code that shows a dialog uses Save. Both dialogs are shared objects on
                ' mdi2020.Instance, so any property a preset leaves unset keeps whatever an
                ' earlier call left, including InitialDirectory, FilterIndex, DefaultExt and
                ' OverwritePrompt.
                Select Case intSEL
                    ' Generic open preset: any file type, no default extension, and the chosen
                    ' file must already exist.
                    Case 0

                        ' Every preset writes the same title, and usually the same name and
                        ' filter, into both dialogs even though only one is shown, so the other
                        ' dialog starts from matching settings.
                        mdi2020.Instance.CmnDialogOpen.Title = "ファイルを指定"
                        mdi2020.Instance.CmnDialogSave.Title = "ファイルを指定"

                        ' strFilename fills the name box; the Catch also stores this same value in
                        ' gstrGetFile if anything below throws.
                        mdi2020.Instance.CmnDialogOpen.FileName = strFilename
                        mdi2020.Instance.CmnDialogSave.FileName = strFilename

                        mdi2020.Instance.CmnDialogOpen.DefaultExt = ""
                        mdi2020.Instance.CmnDialogSave.DefaultExt = ""

                        'CmnDialog.Filterプロパティ
                        mdi2020.Instance.CmnDialogOpen.Filter = "すべてのファイル (*.*)|*.*"
                        mdi2020.Instance.CmnDialogSave.Filter = "すべてのファイル (*.*)|*.*"

                        ' With both checks on, the Open dialog refuses names that are not on disk,
                        ' so a returned path named an existing file when it was picked.
                        mdi2020.Instance.CmnDialogOpen.CheckFileExists = True
                        mdi2020.Instance.CmnDialogOpen.CheckPathExists = True
                        mdi2020.Instance.CmnDialogOpen.ShowReadOnly = False

                        ' Anything other than Cancel counts as a confirmed choice.
                        If mdi2020.Instance.CmnDialogOpen.ShowDialog(mdi2020.Instance) <> Windows.Forms.DialogResult.Cancel Then

                            ' Copying the chosen name into the Save dialog keeps both dialogs on
                            ' the last selected file, so a later save preset that doesn't set
                            ' FileName, such as -12, starts from it.
                            mdi2020.Instance.CmnDialogSave.FileName = mdi2020.Instance.CmnDialogOpen.FileName
                            fstrGetPathName = mdi2020.Instance.CmnDialogOpen.FileName
                        Else
                            ' Callers receive an empty string on cancel and must test for it
                            ' before using the result.
                            fstrGetPathName = ""
                        End If

                    ' Opens an existing file in the older timetable format, limited to *.idd with
                    ' .idd as default extension.
                    Case 1
                        'CmnDialog.DialogTitleプロパティ
                        mdi2020.Instance.CmnDialogOpen.Title = "古いバージョンの時間割データファイルを指定してください"
                        mdi2020.Instance.CmnDialogSave.Title = "古いバージョンの時間割データファイルを指定してください"

                        'CmnDialog.FileNameプロパティ
                        mdi2020.Instance.CmnDialogOpen.FileName = strFilename
                        mdi2020.Instance.CmnDialogSave.FileName = strFilename

                        'CmnDialog.DefaultExtプロパティ
                        mdi2020.Instance.CmnDialogOpen.DefaultExt = ".idd"
                        mdi2020.Instance.CmnDialogSave.DefaultExt = ".idd"

                        'CmnDialog.Filterプロパティ
                        mdi2020.Instance.CmnDialogOpen.Filter = "以前の時間割データ (*.idd)|*.idd"
                        mdi2020.Instance.CmnDialogSave.Filter = "以前の時間割データ (*.idd)|*.idd"

                        'CmnDialog.Flagsプロパティ
                        mdi2020.Instance.CmnDialogOpen.CheckFileExists = True 'ファイルの存在をチェック
                        mdi2020.Instance.CmnDialogOpen.CheckPathExists = True
                        mdi2020.Instance.CmnDialogOpen.ShowReadOnly = False   '読み取り専用チェックボックスをオフ
                        ' "ファイルを開く"ダイアログボックスを表示
                        If mdi2020.Instance.CmnDialogOpen.ShowDialog(mdi2020.Instance) <> Windows.Forms.DialogResult.Cancel Then

                            mdi2020.Instance.CmnDialogSave.FileName = mdi2020.Instance.CmnDialogOpen.FileName
                            fstrGetPathName = mdi2020.Instance.CmnDialogOpen.FileName
                        Else
                            fstrGetPathName = ""
                        End If

                    ' Opens an existing timetable file. The filter lists *.idex first and *.ide
                    ' second while DefaultExt is .ide; the Open dialog's FilterIndex is not set,
                    ' so the entry first selected is the one left from the previous call.
                    Case 2
                        'CmnDialog.DialogTitleプロパティ
                        mdi2020.Instance.CmnDialogOpen.Title = "時間割データファイル名を指定（入力）"
                        mdi2020.Instance.CmnDialogSave.Title = "時間割データファイル名を指定（入力）"

                        'CmnDialog.FileNameプロパティ
                        mdi2020.Instance.CmnDialogOpen.FileName = strFilename
                        mdi2020.Instance.CmnDialogSave.FileName = strFilename

                        'CmnDialog.DefaultExtプロパティ
                        mdi2020.Instance.CmnDialogOpen.DefaultExt = ".ide"
                        mdi2020.Instance.CmnDialogSave.DefaultExt = ".ide"

                        'CmnDialog.Filterプロパティ
                        mdi2020.Instance.CmnDialogOpen.Filter = "時間割データ (*.idex)|*.idex|時間割データ (*.ide)|*.ide"
                        mdi2020.Instance.CmnDialogSave.Filter = "時間割データ (*.idex)|*.idex|時間割データ (*.ide)|*.ide"

                        'CmnDialog.Flagsプロパティ
                        mdi2020.Instance.CmnDialogOpen.CheckFileExists = True 'ファイルの存在をチェック
                        mdi2020.Instance.CmnDialogOpen.CheckPathExists = True
                        mdi2020.Instance.CmnDialogOpen.ShowReadOnly = False   '読み取り専用チェックボックスをオフ
                        ' "ファイルを開く"ダイアログボックスを表示
                        If mdi2020.Instance.CmnDialogOpen.ShowDialog(mdi2020.Instance) <> Windows.Forms.DialogResult.Cancel Then

                            mdi2020.Instance.CmnDialogSave.FileName = mdi2020.Instance.CmnDialogOpen.FileName
                            fstrGetPathName = mdi2020.Instance.CmnDialogOpen.FileName
                        Else
                            fstrGetPathName = ""
                        End If

                        '============================================================>
                    Case 3, 30

                        'CmnDialog.DialogTitleプロパティ
                        mdi2020.Instance.CmnDialogOpen.Title = "時間割データファイル名を指定（入力）"
                        mdi2020.Instance.CmnDialogSave.Title = "時間割データファイル名を指定（入力）"

                        'CmnDialog.FileNameプロパティ
                        mdi2020.Instance.CmnDialogOpen.FileName = strFilename
                        mdi2020.Instance.CmnDialogSave.FileName = strFilename

                        'CmnDialog.DefaultExtプロパティ
                        If intSEL = 30 Then
                            ' Code 30 limits both dialogs to *.idex with .idex as default; code 3
                            ' offers a combined *.idex;*.ide entry, each format alone, and the
                            ' older *.idd, defaulting to .ide. Example: intSEL 30 with strFilename
                            ' "plan.ide" still lists only .idex files, so the pre-filled name
                            ' matches nothing shown.
                            mdi2020.Instance.CmnDialogOpen.DefaultExt = ".idex"
                            mdi2020.Instance.CmnDialogSave.DefaultExt = ".idex"
                            'CmnDialog.Filterプロパティ
                            mdi2020.Instance.CmnDialogOpen.Filter = "時間割データ (*.idex)|*.idex"
                            mdi2020.Instance.CmnDialogSave.Filter = "時間割データ (*.idex)|*.idex"
                        Else
                            ' Code 3 path; the combined entry comes first in the list, so both
                            ' current formats can be seen at once while the older format stays
                            ' available.
                            mdi2020.Instance.CmnDialogOpen.DefaultExt = ".ide"
                            mdi2020.Instance.CmnDialogSave.DefaultExt = ".ide"
                            'CmnDialog.Filterプロパティ
                            mdi2020.Instance.CmnDialogOpen.Filter = "時間割データ (*.idex;*.ide)|*.idex;*.ide|時間割データ (*.idex)|*.idex|時間割データ (*.ide)|*.ide|以前の時間割データ (*.idd)|*.idd"
                            mdi2020.Instance.CmnDialogSave.Filter = "時間割データ (*.idex;*.ide)|*.idex;*.ide|時間割データ (*.idex)|*.idex|時間割データ (*.ide)|*.ide|以前の時間割データ (*.idd)|*.idd"
                        End If


                        'CmnDialog.Flagsプロパティ
                        mdi2020.Instance.CmnDialogOpen.CheckFileExists = True 'ファイルの存在をチェック
                        mdi2020.Instance.CmnDialogOpen.CheckPathExists = True
                        mdi2020.Instance.CmnDialogOpen.ShowReadOnly = False   '読み取り専用チェックボックスをオフ
                        ' "ファイルを開く"ダイアログボックスを表示
                        If mdi2020.Instance.CmnDialogOpen.ShowDialog(mdi2020.Instance) <> Windows.Forms.DialogResult.Cancel Then

                            mdi2020.Instance.CmnDialogSave.FileName = mdi2020.Instance.CmnDialogOpen.FileName
                            fstrGetPathName = mdi2020.Instance.CmnDialogOpen.FileName
                        Else
                            fstrGetPathName = ""
                        End If


                    ' Opens an existing simple class-setting file, with *.idx, *.txt and all-files
                    ' filters and .idx as default. Its writing counterpart is -4.
                    Case 4

                        'CmnDialog.DialogTitleプロパティ
                        mdi2020.Instance.CmnDialogOpen.Title = "授業の簡単設定データファイル名を指定（入力）"
                        mdi2020.Instance.CmnDialogSave.Title = "授業の簡単設定データファイル名を指定（入力）"

                        'CmnDialog.FileNameプロパティ
                        mdi2020.Instance.CmnDialogOpen.FileName = strFilename
                        mdi2020.Instance.CmnDialogSave.FileName = strFilename

                        'CmnDialog.Filterプロパティ
                        mdi2020.Instance.CmnDialogOpen.Filter = "授業簡単設定データ (*.idx)|*.idx|テキストデータ (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
                        mdi2020.Instance.CmnDialogSave.Filter = "授業簡単設定データ (*.idx)|*.idx|テキストデータ (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
                        'CmnDialog.DefaultExtプロパティ ディフォルトの拡張子
                        mdi2020.Instance.CmnDialogOpen.DefaultExt = ".idx"
                        mdi2020.Instance.CmnDialogSave.DefaultExt = ".idx"
                        'CmnDialog.Flagsプロパティ
                        mdi2020.Instance.CmnDialogOpen.CheckFileExists = True 'ファイルの存在をチェック
                        mdi2020.Instance.CmnDialogOpen.CheckPathExists = True
                        mdi2020.Instance.CmnDialogOpen.ShowReadOnly = False   '読み取り専用チェックボックスをオフ
                        ' "ファイルを開く"ダイアログボックスを表示
                        If mdi2020.Instance.CmnDialogOpen.ShowDialog(mdi2020.Instance) <> Windows.Forms.DialogResult.Cancel Then

                            mdi2020.Instance.CmnDialogSave.FileName = mdi2020.Instance.CmnDialogOpen.FileName
                            fstrGetPathName = mdi2020.Instance.CmnDialogOpen.FileName
                        Else
                            fstrGetPathName = ""
                        End If

                    ' Loads a print and output settings file, which must exist and match
                    ' *.idptset. Its writing counterpart is -5.
                    Case 5

                        'CmnDialog.DialogTitleプロパティ
                        mdi2020.Instance.CmnDialogOpen.Title = "印刷・出力の設定データ入力"
                        mdi2020.Instance.CmnDialogSave.Title = "印刷・出力の設定データ入力"

                        'CmnDialog.FileNameプロパティ
                        mdi2020.Instance.CmnDialogOpen.FileName = strFilename
                        mdi2020.Instance.CmnDialogSave.FileName = strFilename

                        'CmnDialog.Filterプロパティ
                        mdi2020.Instance.CmnDialogOpen.Filter = "印刷・出力設定データ (*.idptset)|*.idptset"
                        mdi2020.Instance.CmnDialogSave.Filter = "印刷・出力設定データ (*.idptset)|*.idptset"
                        'CmnDialog.DefaultExtプロパティ ディフォルトの拡張子
                        mdi2020.Instance.CmnDialogOpen.DefaultExt = ".idptset"
                        mdi2020.Instance.CmnDialogSave.DefaultExt = ".idptset"
                        'CmnDialog.Flagsプロパティ
                        mdi2020.Instance.CmnDialogOpen.CheckFileExists = True 'ファイルの存在をチェック
                        mdi2020.Instance.CmnDialogOpen.CheckPathExists = True
                        mdi2020.Instance.CmnDialogOpen.ShowReadOnly = False   '読み取り専用チェックボックスをオフ
                        ' "ファイルを開く"ダイアログボックスを表示
                        If mdi2020.Instance.CmnDialogOpen.ShowDialog(mdi2020.Instance) <> Windows.Forms.DialogResult.Cancel Then

                            mdi2020.Instance.CmnDialogSave.FileName = mdi2020.Instance.CmnDialogOpen.FileName
                            fstrGetPathName = mdi2020.Instance.CmnDialogOpen.FileName
                        Else
                            fstrGetPathName = ""
                        End If


                    ' Uses the Open dialog with both existence checks off, so a name that is not
                    ' on disk comes back as typed. The Save dialog's extra all-files entry,
                    ' FilterIndex and OverwritePrompt are prepared, but this preset never shows
                    ' it.
                    Case 8

                        'CmnDialog.DialogTitleプロパティ
                        mdi2020.Instance.CmnDialogOpen.Title = "テキスト（CSV形式）ファイル名を指定（入力）"
                        mdi2020.Instance.CmnDialogSave.Title = "テキスト（CSV形式）ファイル名を指定（入力）"

                        'CmnDialog.FileNameプロパティ
                        mdi2020.Instance.CmnDialogOpen.FileName = strFilename
                        mdi2020.Instance.CmnDialogSave.FileName = strFilename

                        'CmnDialog.DefaultExtプロパティ
                        mdi2020.Instance.CmnDialogOpen.DefaultExt = ".txt"
                        mdi2020.Instance.CmnDialogSave.DefaultExt = ".txt"
                        mdi2020.Instance.CmnDialogSave.FilterIndex = 1

                        'CmnDialog.Filterプロパティ
                        mdi2020.Instance.CmnDialogOpen.Filter = "テキストデータ (*.txt)|*.txt|CSV形式データ (*.csv)|*.csv"
                        mdi2020.Instance.CmnDialogSave.Filter = "テキストデータ (*.txt)|*.txt|CSV形式データ (*.csv)|*.csv|すべてのファイル (*.*)|*.*"

                        'CmnDialog.Flagsプロパティ
                        mdi2020.Instance.CmnDialogOpen.CheckFileExists = False 'ファイルの存在をチェック
                        mdi2020.Instance.CmnDialogOpen.CheckPathExists = False
                        mdi2020.Instance.CmnDialogOpen.ShowReadOnly = False   '読み取り専用チェックボックスをオフ
                        ' This does not affect the current call, since only the Open dialog
                        ' appears, but the value stays on the shared Save dialog for later presets
                        ' that don't assign it.
                        mdi2020.Instance.CmnDialogSave.OverwritePrompt = True               '既に同じ名前のファイルが存在する場合にメッセージを表示する
                        ' "ファイルを開く"ダイアログボックスを表示
                        If mdi2020.Instance.CmnDialogOpen.ShowDialog(mdi2020.Instance) <> Windows.Forms.DialogResult.Cancel Then

                            mdi2020.Instance.CmnDialogSave.FileName = mdi2020.Instance.CmnDialogOpen.FileName
                            fstrGetPathName = mdi2020.Instance.CmnDialogOpen.FileName
                        Else
                            fstrGetPathName = ""
                        End If

                    ' Classroom text data: the Open dialog accepts *.dat and *.txt in one entry or
                    ' *.csv, again with no existence checks, so a new name can be returned.
                    Case 9

                        'CmnDialog.DialogTitleプロパティ
                        mdi2020.Instance.CmnDialogOpen.Title = "教室テキストデータファイル名を指定（入力）"
                        mdi2020.Instance.CmnDialogSave.Title = "教室テキストデータファイル名を指定（入力）"

                        'CmnDialog.FileNameプロパティ
                        mdi2020.Instance.CmnDialogOpen.FileName = strFilename
                        mdi2020.Instance.CmnDialogSave.FileName = strFilename

                        'CmnDialog.DefaultExtプロパティ
                        mdi2020.Instance.CmnDialogOpen.DefaultExt = ".dat"
                        mdi2020.Instance.CmnDialogSave.DefaultExt = ".dat"

                        'CmnDialog.Filterプロパティ
                        mdi2020.Instance.CmnDialogOpen.Filter = "教室テキストデータ (*.dat;*.txt)|*.dat;*.txt|CSV形式データ (*.csv)|*.csv"
                        mdi2020.Instance.CmnDialogSave.Filter = "教室テキストデータ (*.dat)|*.dat|テキストデータ (*.txt)|*.txt|CSV形式データ (*.csv)|*.csv|すべてのファイル (*.*)|*.*"

                        'CmnDialog.Flagsプロパティ
                        mdi2020.Instance.CmnDialogOpen.CheckFileExists = False 'ファイルの存在をチェック
                        mdi2020.Instance.CmnDialogOpen.CheckPathExists = False
                        mdi2020.Instance.CmnDialogOpen.ShowReadOnly = False   '読み取り専用チェックボックスをオフ
                        mdi2020.Instance.CmnDialogSave.OverwritePrompt = True
                        ' "ファイルを開く"ダイアログボックスを表示
                        If mdi2020.Instance.CmnDialogOpen.ShowDialog(mdi2020.Instance) <> Windows.Forms.DialogResult.Cancel Then

                            mdi2020.Instance.CmnDialogSave.FileName = mdi2020.Instance.CmnDialogOpen.FileName
                            fstrGetPathName = mdi2020.Instance.CmnDialogOpen.FileName
                        Else
                            fstrGetPathName = ""
                        End If

                    ' Teacher-order text data opened with .txt as default and four filter entries;
                    ' the same filter is copied to the Save dialog, whose writing counterpart is
                    ' fstrPathFlg.FTEA.
                    Case 10

                        'CmnDialog.DialogTitleプロパティ
                        mdi2020.Instance.CmnDialogOpen.Title = "先生順テキストデータファイル名を指定（入力）"
                        mdi2020.Instance.CmnDialogSave.Title = "先生順テキストデータファイル名を指定（入力）"

                        'CmnDialog.FileNameプロパティ
                        mdi2020.Instance.CmnDialogOpen.FileName = strFilename
                        mdi2020.Instance.CmnDialogSave.FileName = strFilename

                        'CmnDialog.DefaultExtプロパティ
                        mdi2020.Instance.CmnDialogOpen.DefaultExt = ".txt"
                        mdi2020.Instance.CmnDialogSave.DefaultExt = ".txt"
                        mdi2020.Instance.CmnDialogSave.FilterIndex = 1

                        'CmnDialog.Filterプロパティ
                        mdi2020.Instance.CmnDialogOpen.Filter = "テキストデータ (*.txt)|*.txt|CSV形式データ (*.csv)|*.csv|教室テキストデータ (*.dat)|*.dat|すべてのファイル (*.*)|*.*"
                        mdi2020.Instance.CmnDialogSave.Filter = "テキストデータ (*.txt)|*.txt|CSV形式データ (*.csv)|*.csv|教室テキストデータ (*.dat)|*.dat|すべてのファイル (*.*)|*.*"

                        'CmnDialog.Flagsプロパティ
                        mdi2020.Instance.CmnDialogOpen.CheckFileExists = False 'ファイルの存在をチェック
                        mdi2020.Instance.CmnDialogOpen.CheckPathExists = False
                        mdi2020.Instance.CmnDialogOpen.ShowReadOnly = False   '読み取り専用チェックボックスをオフ
                        mdi2020.Instance.CmnDialogSave.OverwritePrompt = True
                        ' "ファイルを開く"ダイアログボックスを表示
                        If mdi2020.Instance.CmnDialogOpen.ShowDialog(mdi2020.Instance) <> Windows.Forms.DialogResult.Cancel Then

                            mdi2020.Instance.CmnDialogSave.FileName = mdi2020.Instance.CmnDialogOpen.FileName
                            fstrGetPathName = mdi2020.Instance.CmnDialogOpen.FileName
                        Else
                            fstrGetPathName = ""
                        End If


                    ' A positive code that shows the Save dialog, to name a bitmap to write. Only
                    ' the Save dialog's DefaultExt and Filter are set, so the Open dialog keeps
                    ' its previous filter and extension.
                    Case 11

                        'CmnDialog.DialogTitleプロパティ
                        mdi2020.Instance.CmnDialogOpen.Title = "保存する画像ファイル名を指定（入力）"
                        mdi2020.Instance.CmnDialogSave.Title = "保存する画像ファイル名を指定（入力）"

                        'CmnDialog.FileNameプロパティ
                        mdi2020.Instance.CmnDialogOpen.FileName = strFilename
                        mdi2020.Instance.CmnDialogSave.FileName = strFilename

                        'CmnDialog.DefaultExtプロパティ
                        mdi2020.Instance.CmnDialogSave.DefaultExt = ".bmp"

                        'CmnDialog.Filterプロパティ
                        mdi2020.Instance.CmnDialogSave.Filter = "Bitmap形式画像ファイル (*.bmp)|*.bmp"

                        'CmnDialog.Flagsプロパティ
                        mdi2020.Instance.CmnDialogOpen.CheckFileExists = False 'ファイルの存在をチェック
                        mdi2020.Instance.CmnDialogOpen.CheckPathExists = False
                        mdi2020.Instance.CmnDialogOpen.ShowReadOnly = False   '読み取り専用チェックボックスをオフ
                        mdi2020.Instance.CmnDialogSave.OverwritePrompt = True
                        ' "名前を付けて保存"ダイアログボックスを表示
                        If mdi2020.Instance.CmnDialogSave.ShowDialog(mdi2020.Instance) <> Windows.Forms.DialogResult.Cancel Then

                            ' Save presets copy the chosen name into the Open dialog because the
                            ' closing SeparatePathAndFile call reads only the Open dialog's
                            ' FileName.
                            mdi2020.Instance.CmnDialogOpen.FileName = mdi2020.Instance.CmnDialogSave.FileName
                            fstrGetPathName = mdi2020.Instance.CmnDialogSave.FileName
                        Else
                            fstrGetPathName = ""
                        End If

                    ' Picks an existing timetable file to combine with the current data. The Open
                    ' dialog accepts *.idex and *.ide, while the Save dialog's filter is set to
                    ' *.ide only.
                    Case 13
                        'CmnDialog.DialogTitleプロパティ
                        mdi2020.Instance.CmnDialogOpen.Title = "結合する時間割データファイル名を指定（入力）"
                        mdi2020.Instance.CmnDialogSave.Title = "結合する時間割データファイル名を指定（入力）"

                        'CmnDialog.FileNameプロパティ
                        mdi2020.Instance.CmnDialogOpen.FileName = strFilename
                        mdi2020.Instance.CmnDialogSave.FileName = strFilename

                        'CmnDialog.DefaultExtプロパティ
                        mdi2020.Instance.CmnDialogOpen.DefaultExt = ".ide"
                        mdi2020.Instance.CmnDialogSave.DefaultExt = ".ide"

                        'CmnDialog.Filterプロパティ
                        mdi2020.Instance.CmnDialogOpen.Filter = "時間割データ (*.idex;*.ide)|*.idex;*.ide|時間割データ (*.idex)|*.idex|時間割データ (*.ide)|*.ide"
                        mdi2020.Instance.CmnDialogSave.Filter = "時間割データ (*.ide)|*.ide"


                        'CmnDialog.Flagsプロパティ
                        mdi2020.Instance.CmnDialogOpen.CheckFileExists = True 'ファイルの存在をチェック
                        mdi2020.Instance.CmnDialogOpen.CheckPathExists = True
                        mdi2020.Instance.CmnDialogOpen.ShowReadOnly = False   '読み取り専用チェックボックスをオフ
                        ' "ファイルを開く"ダイアログボックスを表示

                        If mdi2020.Instance.CmnDialogOpen.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                            ' This preset and 14 call ShowDialog with no owner argument, unlike
                            ' most presets, which pass mdi2020.Instance.
                            mdi2020.Instance.CmnDialogSave.FileName = mdi2020.Instance.CmnDialogOpen.FileName
                            fstrGetPathName = mdi2020.Instance.CmnDialogOpen.FileName
                        Else
                            fstrGetPathName = ""
                        End If

                    ' Picks an existing timetable file to append. No DefaultExt is assigned, so
                    ' both dialogs keep the default extension left by the previous call.
                    Case 14
                        'CmnDialog.DialogTitleプロパティ
                        mdi2020.Instance.CmnDialogOpen.Title = "連結する時間割データファイル名を指定（入力）"
                        mdi2020.Instance.CmnDialogSave.Title = "連結する時間割データファイル名を指定（入力）"

                        'CmnDialog.FileNameプロパティ
                        mdi2020.Instance.CmnDialogOpen.FileName = strFilename
                        mdi2020.Instance.CmnDialogSave.FileName = strFilename

                        'CmnDialog.Filterプロパティ
                        mdi2020.Instance.CmnDialogOpen.Filter = "時間割データ (*.idex;*.ide)|*.idex;*.ide|時間割データ (*.idex)|*.idex|時間割データ (*.ide)|*.ide"
                        mdi2020.Instance.CmnDialogSave.Filter = "時間割データ (*.ide)|*.ide"


                        'CmnDialog.Flagsプロパティ
                        mdi2020.Instance.CmnDialogOpen.CheckFileExists = True 'ファイルの存在をチェック
                        mdi2020.Instance.CmnDialogOpen.CheckPathExists = True
                        mdi2020.Instance.CmnDialogOpen.ShowReadOnly = False   '読み取り専用チェックボックスをオフ
                        ' "ファイルを開く"ダイアログボックスを表示

                        If mdi2020.Instance.CmnDialogOpen.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                            mdi2020.Instance.CmnDialogSave.FileName = mdi2020.Instance.CmnDialogOpen.FileName
                            fstrGetPathName = mdi2020.Instance.CmnDialogOpen.FileName
                        Else
                            fstrGetPathName = ""
                        End If

                        '============================================================>

                    Case -2
                        'CmnDialog.DialogTitleプロパティ
                        mdi2020.Instance.CmnDialogOpen.Title = "出力先のファイル名を指定"
                        ' Save preset that always steers output toward the newer .idex format.
                        mdi2020.Instance.CmnDialogSave.Title = "出力先のファイル名を指定"
                        ' The nested single-line Ifs set InitialDirectory only when strFilename is
                        ' non-empty and its folder exists. A bare name such as "a.ide" gives an
                        ' empty folder, Directory.Exists returns False, and the previous
                        ' InitialDirectory stays. A Nothing name compares equal to "" in Visual
                        ' Basic, so it is skipped as well.
                        If Not strFilename = "" Then If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(strFilename)) Then mdi2020.Instance.CmnDialogSave.InitialDirectory = System.IO.Path.GetDirectoryName(strFilename)
                        If Not strFilename = "" Then If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(strFilename)) Then mdi2020.Instance.CmnDialogOpen.InitialDirectory = System.IO.Path.GetDirectoryName(strFilename)
                        'CmnDialog.Filterプロパティ
                        mdi2020.Instance.CmnDialogSave.Filter = "時間割データ (*.idex)|*.idex|時間割データ (*.ide)|*.ide"
                        ' strFilename is ByRef, so converting the extension also changes the
                        ' caller's variable, even if the user then cancels. Example:
                        ' "C:\tt\week.ide" becomes "C:\tt\week.idex", which fills the name box
                        ' with filter entry 1 selected.
                        If Not strFilename Is Nothing AndAlso Not strFilename = "" AndAlso Path.GetExtension(strFilename) = ".ide" Then
                            strFilename = Path.ChangeExtension(strFilename, ".idex")
                        Else
                            mdi2020.Instance.CmnDialogSave.DefaultExt = ".idex"
                            mdi2020.Instance.CmnDialogSave.FilterIndex = 1
                        End If
                        'CmnDialog.DefaultExtプロパティ
                        mdi2020.Instance.CmnDialogSave.DefaultExt = ".idex"
                        ' Assigned again whichever branch ran above, so every -2 call ends with
                        ' .idex as default and the first filter entry selected.
                        mdi2020.Instance.CmnDialogSave.FilterIndex = 1

                        'CmnDialog.FileNameプロパティ
                        mdi2020.Instance.CmnDialogOpen.FileName = strFilename
                        ' Assigned after the extension change so the dialog shows the converted
                        ' name.
                        mdi2020.Instance.CmnDialogSave.FileName = strFilename

                        'CmnDialog.Flagsプロパティ
                        mdi2020.Instance.CmnDialogOpen.CheckFileExists = False 'ファイルの存在をチェック
                        mdi2020.Instance.CmnDialogOpen.CheckPathExists = False
                        mdi2020.Instance.CmnDialogOpen.ShowReadOnly = False   '読み取り専用チェックボックスをオフ
                        mdi2020.Instance.CmnDialogSave.OverwritePrompt = True
                        ' This preset and -20 turn on the Save dialog's path check explicitly;
                        ' since the dialog is shared, the setting stays for later calls.
                        mdi2020.Instance.CmnDialogSave.CheckPathExists = True '存在しないパスを指定された場合に警告を出す
                        ' "名前を付けて保存"ダイアログボックスを表示
                        If mdi2020.Instance.CmnDialogSave.ShowDialog(mdi2020.Instance) <> Windows.Forms.DialogResult.Cancel Then

                            mdi2020.Instance.CmnDialogOpen.FileName = mdi2020.Instance.CmnDialogSave.FileName
                            fstrGetPathName = mdi2020.Instance.CmnDialogOpen.FileName
                        Else
                            fstrGetPathName = ""
                        End If

                    ' Save preset that keeps the input's format. A .ide name limits the Save
                    ' dialog to *.ide with .ide as default; any other name, including an empty
                    ' one, limits it to *.idex. Unlike -2, strFilename is not changed.
                    Case -20
                        'CmnDialog.DialogTitleプロパティ
                        mdi2020.Instance.CmnDialogOpen.Title = "出力先のファイル名を指定"
                        mdi2020.Instance.CmnDialogSave.Title = "出力先のファイル名を指定"

                        'CmnDialog.FileNameプロパティ
                        mdi2020.Instance.CmnDialogOpen.FileName = strFilename
                        mdi2020.Instance.CmnDialogSave.FileName = strFilename
                        ' Here FileName is set first and InitialDirectory second; the folder is
                        ' applied only when strFilename is non-empty and its folder exists on
                        ' disk.
                        If Not strFilename = "" Then If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(strFilename)) Then mdi2020.Instance.CmnDialogSave.InitialDirectory = System.IO.Path.GetDirectoryName(strFilename)
                        If Not strFilename = "" Then If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(strFilename)) Then mdi2020.Instance.CmnDialogOpen.InitialDirectory = System.IO.Path.GetDirectoryName(strFilename)
                        'CmnDialog.Filterプロパティ
                        mdi2020.Instance.CmnDialogSave.Filter = "時間割データ (*.idex)|*.idex|時間割データ (*.ide)|*.ide"
                        If Not strFilename Is Nothing AndAlso Not strFilename = "" AndAlso Path.GetExtension(strFilename) = ".ide" Then
                            mdi2020.Instance.CmnDialogSave.Filter = "時間割データ (*.ide)|*.ide"
                            mdi2020.Instance.CmnDialogSave.DefaultExt = ".ide"
                            mdi2020.Instance.CmnDialogSave.FilterIndex = 1
                        Else
                            mdi2020.Instance.CmnDialogSave.Filter = "時間割データ (*.idex)|*.idex"
                            mdi2020.Instance.CmnDialogSave.DefaultExt = ".idex"
                            mdi2020.Instance.CmnDialogSave.FilterIndex = 1
                        End If

                        'CmnDialog.Flagsプロパティ
                        mdi2020.Instance.CmnDialogOpen.CheckFileExists = False 'ファイルの存在をチェック
                        mdi2020.Instance.CmnDialogOpen.CheckPathExists = False
                        mdi2020.Instance.CmnDialogOpen.ShowReadOnly = False   '読み取り専用チェックボックスをオフ
                        mdi2020.Instance.CmnDialogSave.OverwritePrompt = True
                        mdi2020.Instance.CmnDialogSave.CheckPathExists = True '存在しないパスを指定された場合に警告を出す
                        ' "名前を付けて保存"ダイアログボックスを表示
                        If mdi2020.Instance.CmnDialogSave.ShowDialog(mdi2020.Instance) <> Windows.Forms.DialogResult.Cancel Then

                            mdi2020.Instance.CmnDialogOpen.FileName = mdi2020.Instance.CmnDialogSave.FileName
                            fstrGetPathName = mdi2020.Instance.CmnDialogOpen.FileName
                        Else
                            fstrGetPathName = ""
                        End If

                    ' Writes a simple class-setting file as *.idx. The Open dialog's existence
                    ' checks are set, but only the Save dialog is shown.
                    Case -4

                        'CmnDialog.DialogTitleプロパティ
                        mdi2020.Instance.CmnDialogOpen.Title = "出力先のファイル名を指定"
                        mdi2020.Instance.CmnDialogSave.Title = "出力先のファイル名を指定"

                        'CmnDialog.FileNameプロパティ
                        mdi2020.Instance.CmnDialogOpen.FileName = strFilename
                        mdi2020.Instance.CmnDialogSave.FileName = strFilename

                        'CmnDialog.Filterプロパティ
                        mdi2020.Instance.CmnDialogOpen.Filter = "授業簡単設定データ (*.idx)|*.idx"
                        mdi2020.Instance.CmnDialogSave.Filter = "授業簡単設定データ (*.idx)|*.idx"
                        'CmnDialog.DefaultExtプロパティ ディフォルトの拡張子
                        mdi2020.Instance.CmnDialogOpen.DefaultExt = ".idx"
                        mdi2020.Instance.CmnDialogSave.DefaultExt = ".idx"
                        'CmnDialog.Flagsプロパティ
                        mdi2020.Instance.CmnDialogOpen.CheckFileExists = True 'ファイルの存在をチェック
                        mdi2020.Instance.CmnDialogOpen.CheckPathExists = True
                        mdi2020.Instance.CmnDialogOpen.ShowReadOnly = False   '読み取り専用チェックボックスをオフ
                        mdi2020.Instance.CmnDialogSave.OverwritePrompt = True               '既に同じ名前のファイルが存在する場合にメッセージを表示する

                        ' "名前を付けて保存"ダイアログボックスを表示
                        If mdi2020.Instance.CmnDialogSave.ShowDialog(mdi2020.Instance) <> Windows.Forms.DialogResult.Cancel Then

                            mdi2020.Instance.CmnDialogOpen.FileName = mdi2020.Instance.CmnDialogSave.FileName
                            fstrGetPathName = mdi2020.Instance.CmnDialogOpen.FileName
                        Else
                            fstrGetPathName = ""
                        End If

                    ' Writes print and output settings as *.idptset and pairs with code 5 for
                    ' reading. OverwritePrompt is not assigned here, so the Save dialog keeps the
                    ' value a previous preset left.
                    Case -5

                        'CmnDialog.DialogTitleプロパティ
                        mdi2020.Instance.CmnDialogOpen.Title = "印刷・出力の設定データ出力"
                        mdi2020.Instance.CmnDialogSave.Title = "印刷・出力の設定データ出力"

                        'CmnDialog.FileNameプロパティ
                        mdi2020.Instance.CmnDialogOpen.FileName = strFilename
                        mdi2020.Instance.CmnDialogSave.FileName = strFilename

                        'CmnDialog.Filterプロパティ
                        mdi2020.Instance.CmnDialogOpen.Filter = "印刷・出力設定データ (*.idptset)|*.idptset"
                        mdi2020.Instance.CmnDialogSave.Filter = "印刷・出力設定データ (*.idptset)|*.idptset"
                        'CmnDialog.DefaultExtプロパティ ディフォルトの拡張子
                        mdi2020.Instance.CmnDialogOpen.DefaultExt = ".idptset"
                        mdi2020.Instance.CmnDialogSave.DefaultExt = ".idptset"
                        'CmnDialog.Flagsプロパティ
                        mdi2020.Instance.CmnDialogOpen.CheckFileExists = True 'ファイルの存在をチェック
                        mdi2020.Instance.CmnDialogOpen.CheckPathExists = True
                        mdi2020.Instance.CmnDialogOpen.ShowReadOnly = False   '読み取り専用チェックボックスをオフ

                        ' "名前を付けて保存"ダイアログボックスを表示
                        If mdi2020.Instance.CmnDialogSave.ShowDialog(mdi2020.Instance) <> Windows.Forms.DialogResult.Cancel Then

                            mdi2020.Instance.CmnDialogOpen.FileName = mdi2020.Instance.CmnDialogSave.FileName
                            fstrGetPathName = mdi2020.Instance.CmnDialogOpen.FileName
                        Else
                            fstrGetPathName = ""
                        End If

                    ' Writes a text or CSV file with .txt as default and the first filter entry
                    ' selected; OverwritePrompt asks before an existing file is replaced.
                    Case -8
                        'CmnDialog.DialogTitleプロパティ
                        mdi2020.Instance.CmnDialogOpen.Title = "出力先のテキストファイル名を指定"
                        mdi2020.Instance.CmnDialogSave.Title = "出力先のテキストファイル名を指定"

                        'CmnDialog.FileNameプロパティ
                        mdi2020.Instance.CmnDialogOpen.FileName = strFilename
                        mdi2020.Instance.CmnDialogSave.FileName = strFilename

                        'http://support.microsoft.com/kb/216431/ja consoleにて.txtで出力されない
                        'CmnDialog.DefaultExtプロパティ ディフォルトの拡張子
                        mdi2020.Instance.CmnDialogOpen.DefaultExt = ".txt"
                        mdi2020.Instance.CmnDialogSave.DefaultExt = ".txt"
                        mdi2020.Instance.CmnDialogSave.FilterIndex = 1
                        'CmnDialog.Filterプロパティ
                        mdi2020.Instance.CmnDialogOpen.Filter = "テキストデータ (*.txt)|*.txt|CSV形式データ (*.csv)|*.csv|すべてのファイル (*.*)|*.*"
                        'CmnDialog.Filterプロパティ
                        mdi2020.Instance.CmnDialogSave.Filter = "テキストデータ (*.txt)|*.txt|CSV形式データ (*.csv)|*.csv|すべてのファイル (*.*)|*.*"

                        'CmnDialog.Flagsプロパティ
                        mdi2020.Instance.CmnDialogOpen.CheckFileExists = False 'ファイルの存在をチェック
                        mdi2020.Instance.CmnDialogOpen.CheckPathExists = False
                        mdi2020.Instance.CmnDialogOpen.ShowReadOnly = False   '読み取り専用チェックボックスをオフ
                        mdi2020.Instance.CmnDialogSave.OverwritePrompt = True
                        ' "名前を付けて保存"ダイアログボックスを表示
                        If mdi2020.Instance.CmnDialogSave.ShowDialog(mdi2020.Instance) <> Windows.Forms.DialogResult.Cancel Then

                            mdi2020.Instance.CmnDialogOpen.FileName = mdi2020.Instance.CmnDialogSave.FileName
                            fstrGetPathName = mdi2020.Instance.CmnDialogOpen.FileName
                        Else
                            fstrGetPathName = ""
                        End If

                    ' Same settings as -8 apart from the title; matched through the enum so
                    ' callers can write fstrPathFlg.FTEA instead of -10.
                    Case fstrPathFlg.FTEA
                        'CmnDialog.DialogTitleプロパティ
                        mdi2020.Instance.CmnDialogOpen.Title = "出力先の先生順テキストデータファイル名を指定"
                        mdi2020.Instance.CmnDialogSave.Title = "出力先の先生順テキストデータファイル名を指定"

                        'CmnDialog.FileNameプロパティ
                        mdi2020.Instance.CmnDialogOpen.FileName = strFilename
                        mdi2020.Instance.CmnDialogSave.FileName = strFilename

                        'http://support.microsoft.com/kb/216431/ja consoleにて.txtで出力されない
                        'CmnDialog.DefaultExtプロパティ ディフォルトの拡張子
                        mdi2020.Instance.CmnDialogOpen.DefaultExt = ".txt"
                        mdi2020.Instance.CmnDialogSave.DefaultExt = ".txt"
                        mdi2020.Instance.CmnDialogSave.FilterIndex = 1

                        'CmnDialog.Filterプロパティ
                        mdi2020.Instance.CmnDialogOpen.Filter = "テキストデータ (*.txt)|*.txt|CSV形式データ (*.csv)|*.csv|すべてのファイル (*.*)|*.*"
                        'CmnDialog.Filterプロパティ
                        mdi2020.Instance.CmnDialogSave.Filter = "テキストデータ (*.txt)|*.txt|CSV形式データ (*.csv)|*.csv|すべてのファイル (*.*)|*.*"

                        'CmnDialog.Flagsプロパティ
                        mdi2020.Instance.CmnDialogOpen.CheckFileExists = False 'ファイルの存在をチェック
                        mdi2020.Instance.CmnDialogOpen.CheckPathExists = False
                        mdi2020.Instance.CmnDialogOpen.ShowReadOnly = False   '読み取り専用チェックボックスをオフ
                        mdi2020.Instance.CmnDialogSave.OverwritePrompt = True
                        ' "名前を付けて保存"ダイアログボックスを表示
                        If mdi2020.Instance.CmnDialogSave.ShowDialog(mdi2020.Instance) <> Windows.Forms.DialogResult.Cancel Then

                            mdi2020.Instance.CmnDialogOpen.FileName = mdi2020.Instance.CmnDialogSave.FileName
                            fstrGetPathName = mdi2020.Instance.CmnDialogOpen.FileName
                        Else
                            fstrGetPathName = ""
                        End If

                    ' Save preset for writing split output as timetable files. No FileName is
                    ' assigned, so the Save dialog starts with the name it held after the previous
                    ' call; strFilename only steers the extension.
                    Case -12
                        'CmnDialog.DialogTitleプロパティ
                        mdi2020.Instance.CmnDialogOpen.Title = "分割して出力する先のファイル名を指定"
                        mdi2020.Instance.CmnDialogSave.Title = "分割して出力する先のファイル名を指定"


                        'CmnDialog.Filterプロパティ
                        mdi2020.Instance.CmnDialogOpen.Filter = "時間割データ (*.idex)|*.idex|時間割データ (*.ide)|*.ide"
                        mdi2020.Instance.CmnDialogSave.Filter = "時間割データ (*.idex)|*.idex|時間割データ (*.ide)|*.ide"

                        ' Example: "part.ide" gives DefaultExt .ide and FilterIndex 2, the *.ide
                        ' entry; "part.idex" or an empty name gives .idex and index 1.
                        If Not strFilename Is Nothing AndAlso Not strFilename = "" AndAlso Path.GetExtension(strFilename) = ".ide" Then
                            mdi2020.Instance.CmnDialogSave.DefaultExt = Path.GetExtension(strFilename)
                            mdi2020.Instance.CmnDialogSave.FilterIndex = 2  'DefaultExtの設定に合わせて必ず２を設定しないといけないらしい。２設定しないとファイル名のダブルクリックで選択をすると.idexのファイルになる
                        Else
                            mdi2020.Instance.CmnDialogSave.DefaultExt = ".idex"
                            mdi2020.Instance.CmnDialogSave.FilterIndex = 1
                        End If
                        'CmnDialog.Flagsプロパティ
                        mdi2020.Instance.CmnDialogOpen.ShowReadOnly = False   '読み取り専用チェックボックスをオフ
                        mdi2020.Instance.CmnDialogOpen.CheckFileExists = True ' 存在しないファイル名が指定された場合にはエラーを発生
                        mdi2020.Instance.CmnDialogOpen.CheckPathExists = True '存在しないパスが指定された場合にはエラーを発生
                        mdi2020.Instance.CmnDialogSave.OverwritePrompt = True

                        ' "名前を付けてファイルを保存"ダイアログボックスを表示
                        If mdi2020.Instance.CmnDialogSave.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                            ' Shown without an owner window, like presets 13 and 14.
                            mdi2020.Instance.CmnDialogOpen.FileName = mdi2020.Instance.CmnDialogSave.FileName
                            fstrGetPathName = mdi2020.Instance.CmnDialogOpen.FileName
                        Else
                            fstrGetPathName = ""
                        End If


                    ' Writes an HTML file with .html as default; .htm and all-files entries are
                    ' also offered, and overwriting is confirmed.
                    Case -16

                        mdi2020.Instance.CmnDialogOpen.Title = "出力先のHTMLファイル名を指定"
                        mdi2020.Instance.CmnDialogSave.Title = "出力先のHTMLファイル名を指定"

                        'CmnDialog.FileNameプロパティ
                        mdi2020.Instance.CmnDialogOpen.FileName = strFilename
                        mdi2020.Instance.CmnDialogSave.FileName = strFilename

                        'CmnDialog.DefaultExtプロパティ ディフォルトの拡張子
                        mdi2020.Instance.CmnDialogOpen.DefaultExt = ".html"
                        mdi2020.Instance.CmnDialogSave.DefaultExt = ".html"

                        'CmnDialog.Filterプロパティ
                        mdi2020.Instance.CmnDialogOpen.Filter = "HTML形式データ (*.html)|*.html|HTML形式データ (*.htm)|*.htm|すべてのファイル (*.*)|*.*"
                        mdi2020.Instance.CmnDialogSave.Filter = "HTML形式データ (*.html)|*.html|HTML形式データ (*.htm)|*.htm|すべてのファイル (*.*)|*.*"

                        'CmnDialog.Flagsプロパティ
                        mdi2020.Instance.CmnDialogOpen.CheckFileExists = False 'ファイルの存在をチェック
                        mdi2020.Instance.CmnDialogOpen.CheckPathExists = False
                        mdi2020.Instance.CmnDialogOpen.ShowReadOnly = False   '読み取り専用チェックボックスをオフ
                        mdi2020.Instance.CmnDialogSave.OverwritePrompt = True
                        ' "名前を付けて保存"ダイアログボックスを表示
                        If mdi2020.Instance.CmnDialogSave.ShowDialog(mdi2020.Instance) <> Windows.Forms.DialogResult.Cancel Then

                            mdi2020.Instance.CmnDialogOpen.FileName = mdi2020.Instance.CmnDialogSave.FileName
                            fstrGetPathName = mdi2020.Instance.CmnDialogOpen.FileName
                        Else
                            fstrGetPathName = ""
                        End If

                    ' Codes -17 to -19, like any code without a Case, show nothing: the return
                    ' value stays empty and the SeparatePathAndFile call below still runs on
                    ' whatever name the Open dialog already holds.
                    Case -17
                    Case -18
                    Case -19

                End Select

                ' Runs after every case, including a cancel, so the globals are refilled even when
                ' the return value is empty. Save presets copied their choice into the Open
                ' dialog, so this one property serves both kinds.
                Call SeparatePathAndFile(mdi2020.Instance.CmnDialogOpen.FileName, gstrGetPath, gstrGetFile)
            Catch ex As Exception
                ' On error the globals fall back to the current directory and the caller's name,
                ' which -2 may already have converted to .idex, and the function returns an empty
                ' string, the same as a cancel.
                gstrGetPath = CurDir()
                gstrGetFile = strFilename
                fstrGetPathName = ""
            End Try
        End If

    End Function


End Module
