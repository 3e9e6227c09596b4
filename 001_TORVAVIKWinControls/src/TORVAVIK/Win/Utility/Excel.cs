/*
 * Drives a running Excel instance through late-bound COM calls to build or edit one workbook,
 * format its cells and print layout, and save it. Open creates the application and a workbook and
 * keeps the application, workbook collection, workbook, sheet collection and a current worksheet
 * in fields. Every formatting method then acts on that current worksheet, which SheetAdd and
 * SheetCopy move to a newly made sheet. Page and cell defaults held in the PageSetup and Cells
 * fields reach a sheet only through SetPageSetup, which the no-argument Open and SheetAdd call, so
 * they must be set before those calls. SaveClose, Close or Dispose end the session and release the
 * COM references from child to parent. Failures are shown to the user by CatchException and
 * reported to the caller as a false return, not as an exception.
 */
using System;
using System.Drawing;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.Diagnostics;
using System.IO;

namespace TORVAVIK.Win.Utility
{
	/// <summary>
	/// Excel ユーティリティクラス
	/// </summary>
	public class Excel :
		IDisposable
	{
		#region 列挙型

		/// <summary>
		/// 罫線の対象範囲を表す列挙型
		/// </summary>
		public enum XlBordersIndex
		{
			/// <summary>
			/// Values are handed to Excel unchanged as the index into a Borders collection, so each
			/// one must equal the matching constant of Excel's object model.
			/// </summary>
			xlDiagonalDown = 5,
			xlDiagonalUp = 6,
			xlEdgeBottom = 9,
			xlEdgeLeft = 7,
			xlEdgeRight = 10,
			xlEdgeTop = 8,
			xlInsideHorizontal = 12,
			xlInsideVertical = 11
		}

		/// <summary>
		/// セルを削除した後に残りのセルをシフトさせる列挙型
		/// </summary>
		public enum XlDirection
		{
			/// <summary>
			/// Passed as the named Shift argument of Delete by RangeDelete and CellsDelete;
			/// RowsDelete always picks xlUp and ColumnsDelete always picks xlToLeft.
			/// </summary>
			xlToLeft = -4159,
			xlUp = -4162
		}

		/// <summary>
		/// 横位置の方法を表す列挙型
		/// </summary>
		public enum XlHAlign
		{
			/// <summary>
			/// Written directly to HorizontalAlignment, so a member added here needs the exact
			/// constant Excel expects.
			/// </summary>
			xlHAlignCenter = -4108,
			xlHAlignCenterAcrossSelection = 7,
			xlHAlignDistributed = -4117,
			xlHAlignFill = 5,
			xlHAlignGeneral = 1,
			xlHAlignJustify = -4130,
			xlHAlignLeft = -4131,
			xlHAlignRight = -4152
		}

		/// <summary>
		/// 罫線の種類を表す列挙型
		/// </summary>
		public enum XlLineStyle
		{
			/// <summary>
			/// Written to a single Border's LineStyle; xlLineStyleNone removes the chosen edge.
			/// </summary>
			xlContinuous = 1,
			xlDash = -4115,
			xlDashDot = 4,
			xlDashDotDot = 5,
			xlDot = -4118,
			xlDouble = -4119,
			xlLineStyleNone = -4142,
			xlSlantDashDot = 13
		}

		/// <summary>
		/// 印刷する頁方向を表す列挙型
		/// </summary>
		public enum XlPageOrientation
		{
			/// <summary>
			/// xlLandscape takes the next value, 2, by C# enum numbering.
			/// </summary>
			xlPortrait = 1,
			xlLandscape
		}

		/// <summary>
		/// 用紙のサイズを表す列挙型
		/// </summary>
		public enum XlPaperSize
		{
			/// <summary>
			/// Written to PageSetup.PaperSize by SetPageSetup; the default below is A4.
			/// </summary>
			xlPaperA3 = 8,
			xlPaperA4 = 9,
			xlPaperA5 = 11,
			xlPaperB4 = 12,
			xlPaperB5 = 13
		}

		/// <summary>
		/// 下線スタイルを表す列挙型
		/// </summary>
		public enum XlUnderlineStyle
		{
			/// <summary>
			/// Written to Font.Underline by CellsFontUnderline and RangeFontUnderline.
			/// </summary>
			xlUnderlineStyleDouble = -4119,
			xlUnderlineStyleDoubleAccounting = 5,
			xlUnderlineStyleNone = -4142,
			xlUnderlineStyleSingle = 2,
			xlUnderlineStyleSingleAccounting = 4
		}

		/// <summary>
		/// 縦位置の方法を表す列挙型
		/// </summary>
		public enum XlVAlign
		{
			/// <summary>
			/// SetPageSetup sets every cell of each sheet it prepares to xlVAlignTop; the column,
			/// cell and range methods can override that for a smaller area.
			/// </summary>
			xlVAlignBottom = -4107,
			xlVAlignCenter = -4108,
			xlVAlignDistributed = -4117,
			xlVAlignJustify = -4130,
			xlVAlignTop = -4160
		}
		#endregion 列挙型

		#region フィールド(Excel)

		/// <summary>
		/// Type of the current worksheet wrapper. InvokeMember on a late-bound COM wrapper resolves
		/// the member by name on whatever target it is given, which is why this Type is also used
		/// against rows and columns objects elsewhere.
		/// </summary>
		Type typeWorkSheet;
		/// <summary>
		/// Type of the workbook wrapper, needed by Close for Workbook.Close and by SaveClose for
		/// SaveAs; only the Open overloads set it.
		/// </summary>
		Type typeWorkbook;
		/// <summary>
		/// Taken in Open from the object CreateObject makes by ProgID, so that every call is
		/// late-bound and no interop assembly is referenced.
		/// </summary>
		private Type typeExcel;
		/// <summary>
		/// The Excel.Application object; Close and Dispose release it last, after the workbook
		/// objects obtained through it.
		/// </summary>
		private object excel;
		private object workBooks;
		/// <summary>
		/// Workbook created or opened by Open; Close discards its unsaved changes, so SaveClose is
		/// the only path in this class that writes it to disk.
		/// </summary>
		private object workBook;
		/// <summary>
		/// The workbook's Worksheets collection, used to reach sheets by 1-based index, to count
		/// them and to add new ones.
		/// </summary>
		private object sheets;
		/// <summary>
		/// The current worksheet that every Cells, Range, Rows, Columns, page break and picture
		/// method writes to. Open sets it to sheet 1, SheetAdd and SheetCopy replace it with the
		/// new sheet, and SaveClose moves it back to sheet 1.
		/// </summary>
		private object workSheet;

		#endregion フィールド(Excel)

		#region フィールド(PageSetup)

		/// <summary>
		/// Used by the no-argument Open as the name given to the single remaining sheet, not as a
		/// file name on disk, so it must be set before that call.
		/// </summary>
		private string fileName = "";
		/// <summary>
		/// Target of SaveAs in SaveClose and of the existence check in FileOpen; Open(string) does
		/// not change it, because its parameter of the same name hides this field.
		/// </summary>
		private string filePath = "";
		private string leftHeader = "";
		private string centerHeader = "";
		/// <summary>
		/// Excel header codes: &amp;P is the page number and &amp;N the total page count, so page 3
		/// of 10 prints as 3/10.
		/// </summary>
		private string rightHeader = "&P/&N";
		private string leftFooter = "";
		private string centerFooter = "";
		private string rightFooter = "";
		/// <summary>
		/// Address of the rows repeated at the top of every printed page; the default repeats row
		/// 1.
		/// </summary>
		private string printTitleRows = "$1:$1";
		private string printTitleColumns = "";
		/// <summary>
		/// Margins are kept in inches and turned into points by Application.InchesToPoints in
		/// SetPageSetup, e.g. 0.5 becomes 36 points at 72 points per inch.
		/// </summary>
		private double leftMargin = 0.5;
		private double rightMargin = 0.5;
		private double topMargin = 1.0;
		private double bottomMargin = 0.8;
		private bool centerHorizontally = true;
		private bool centerVertically = false;
		/// <summary>
		/// Together with paperSize, the default prints landscape on A4.
		/// </summary>
		private XlPageOrientation orientation = XlPageOrientation.xlLandscape;
		private XlPaperSize paperSize = XlPaperSize.xlPaperA4;
		/// <summary>
		/// Kept as object because Excel's PageSetup.Zoom takes either a percentage or False; False
		/// makes Excel scale by FitToPagesWide and FitToPagesTall instead.
		/// </summary>
		private object zoom = false;
		/// <summary>
		/// With Zoom false, 1 page wide and FitToPagesTall false, the sheet is shrunk to fit one
		/// page across while its length runs over as many pages as it needs.
		/// </summary>
		private object fitToPagesWide = 1;
		private object fitToPagesTall = false;

		#endregion フィールド(PageSetup)

		#region フィールド(Cells)

		/// <summary>
		/// Font applied by SetPageSetup to every cell of each sheet it prepares, together with
		/// fontSize and wrapText.
		/// </summary>
		private string fontName = "ＭＳ ゴシック";
		private int fontSize = 10;
		private bool wrapText = true;
		/// <summary>
		/// True only between a successful Open and a successful Close; Dispose reads it to decide
		/// whether Excel still needs closing.
		/// </summary>
		private bool isExcelOpen = false;

		#endregion フィールド(Cells)

		#region プロパティ(Excel)

		/// <summary>
		/// Excelファイル名
		/// </summary>
		public string FileName
		{
			// Read only when the no-argument Open runs; changing it later does not rename any
			// sheet, SheetSetName does that.
			set { fileName = value; }
			get { return fileName; }
		}

		/// <summary>
		/// Excelファイルパス
		/// </summary>
		public string FilePath
		{
			// Read when SaveClose and FileOpen run, so it may be set at any time before them.
			set { filePath = value; }
			get { return filePath; }
		}


		#endregion プロパティ(Excel)

		#region プロパティ(PageSetup)

		/// <summary>
		/// 左上端に印刷される文字列
		/// </summary>
		public string LeftHeader
		{
			// The page setup properties only take effect when SetPageSetup runs; set them before
			// Open or SheetAdd, or call SetPageSetup again afterwards.
			set { leftHeader = value; }
			get { return leftHeader; }
		}

		/// <summary>
		/// 中央上部に印刷される文字列
		/// </summary>
		public string CenterHeader
		{
			set { centerHeader = value; }
			get { return centerHeader; }
		}

		/// <summary>
		/// 右上端に印刷される文字列
		/// </summary>
		public string RightHeader
		{
			set { rightHeader = value; }
			get { return rightHeader; }
		}

		/// <summary>
		/// 左下端に印刷される文字列
		/// </summary>
		public string LeftFooter
		{
			set { leftFooter = value; }
			get { return leftFooter; }
		}

		/// <summary>
		/// 中央下部に印刷される文字列
		/// </summary>
		public string CenterFooter
		{
			set { centerFooter = value; }
			get { return centerFooter; }
		}

		/// <summary>
		/// 右下端に印刷される文字列
		/// </summary>
		public string RightFooter
		{
			set { rightFooter = value; }
			get { return rightFooter; }
		}

		/// <summary>
		/// 印刷時に各ページの上部に表示される行
		/// </summary>
		public string PrintTitleRows
		{
			// An Excel address string such as "$1:$2" for two title rows; it is passed on
			// unchecked, so a bad address only fails inside SetPageSetup.
			set { printTitleRows = value; }
			get { return printTitleRows; }
		}

		/// <summary>
		/// 印刷時に各ページの左部に表示される列
		/// </summary>
		public string PrintTitleColumns
		{
			set { printTitleColumns = value; }
			get { return printTitleColumns; }
		}

		/// <summary>
		/// 左余白
		/// </summary>
		public double LeftMargin
		{
			set { leftMargin = value; }
			get { return leftMargin; }
		}

		/// <summary>
		/// 右余白
		/// </summary>
		public double RightMargin
		{
			set { rightMargin = value; }
			get { return rightMargin; }
		}

		/// <summary>
		/// 上余白
		/// </summary>
		public double TopMargin
		{
			set { topMargin = value; }
			get { return topMargin; }
		}

		/// <summary>
		/// 下余白
		/// </summary>
		public double BottomMargin
		{
			set { bottomMargin = value; }
			get { return bottomMargin; }
		}

		/// <summary>
		/// 出力物を印刷用紙の中央に配置するか
		/// </summary>
		public bool CenterHorizontally
		{
			set { centerHorizontally = value; }
			get { return centerHorizontally; }
		}

		/// <summary>
		/// 出力物を印刷用紙の上下中央に配置するか
		/// </summary>
		public bool CenterVertically
		{
			set { centerVertically = value; }
			get { return centerVertically; }
		}

		/// <summary>
		/// 印刷物の向きを表す XlPageOrientation 値
		/// </summary>
		public XlPageOrientation Orientation
		{
			set { orientation = value; }
			get { return orientation; }
		}

		/// <summary>
		/// 用紙のサイズを表す XlPaperSize 値
		/// </summary>
		public XlPaperSize PaperSize
		{
			set { paperSize = value; }
			get { return paperSize; }
		}

		/// <summary>
		/// 印刷時に拡大/縮小を使用する場合のスケーリング設定率。スケールを指定するには、10 から 400 の整数を拡大率（パーセント）として指定します。
		/// </summary>
		public object Zoom
		{
			// Any value accepted by PageSetup.Zoom can be stored; no check is made here, so an
			// invalid one only fails inside SetPageSetup.
			set { zoom = value; }
			get { return zoom; }
		}

		/// <summary>
		/// 指定したページ数で印刷を行うため、出力物を横に縮小/拡大を行います指定した
		/// FitToPagesTall プロパティの影響を受けません。
		/// </summary>
		public object FitToPagesWide
		{
			// With the defaults, 1 here and false in FitToPagesTall give a one-page-wide printout
			// of any length.
			set { fitToPagesWide = value; }
			get { return fitToPagesWide; }
		}

		/// <summary>
		/// 指定したページ数で印刷を行うため、出力物を縦に縮小/拡大を行います
		/// FitToPagesWide プロパティを同時に指定しない場合には、出力は指定した
		/// ページに収まるように拡大/縮小されます。
		/// </summary>
		public object FitToPagesTall
		{
			set { fitToPagesTall = value; }
			get { return fitToPagesTall; }
		}

		#endregion プロパティ(PageSetup)

		#region プロパティ(Cells)

		/// <summary>
		/// フォント名
		/// </summary>
		public string FontName
		{
			// Like the page setup values, these cell defaults reach a sheet only through
			// SetPageSetup.
			set { fontName = value; }
			get { return fontName; }
		}

		/// <summary>
		/// フォントサイズ
		/// </summary>
		public int FontSize
		{
			set { fontSize = value; }
			get { return fontSize; }
		}

		/// <summary>
		/// 文字列を折り返すか
		/// </summary>
		public bool WrapText
		{
			set { wrapText = value; }
			get { return wrapText; }
		}
		#endregion プロパティ(Cells)

		#region デストラクタ

		/// <summary>
		/// 破棄処理を実行します
		/// </summary>
		public void Dispose()
		{
			// Runs the shared cleanup and then keeps the finalizer from repeating it.
			Dispose( true );
			GC.SuppressFinalize( this );
		}

		/// <summary>
		/// 破棄処理を実行します
		/// </summary>
		/// <param name="disposing"></param>
		protected virtual void Dispose( bool disposing )
		{
			// 開かれていれば
			if ((isExcelOpen))
			{
				// Excelを閉じます
				Close();
			}

			// 使っていたCOMオブジェクトを解放
			ReleaseComObject(workSheet);
			// ReleaseComObject skips null and non-COM values, so these calls do nothing for fields
			// Open never filled, for example when Open failed before the workbook was created.
			ReleaseComObject(sheets);
			ReleaseComObject(workBook);
			ReleaseComObject(workBooks);
			ReleaseComObject(excel);
		}

		/// <summary>
		/// ファイナライザ 
		/// Disposeメソッドが呼び出されない場合にのみ実行されます
		/// </summary>
		~Excel()
		{
			// Runs the same steps as Dispose(true), including Close while a session is still open,
			// because the disposing flag is not consulted.
			Dispose( false );
		}
		#endregion デストラクタ

		#region Application

		/// <summary>
		/// 新しいブックを作成します。
		/// </summary>
		public bool Open()
		{
			// Each step builds on the object the previous one returned; if any throws, the message
			// is shown, false is returned, and the fields already set stay in place for Close or
			// Dispose to release.
			try
			{
				// Excel.Application を作成
				excel = Microsoft.VisualBasic.Interaction.CreateObject( "Excel.Application" );
				// Same as excel.GetType(); for a late-bound COM object this is the generic wrapper
				// type, and InvokeMember on it calls members by name.
				typeExcel = Type.GetTypeFromHandle( Type.GetTypeHandle( excel ) );

				// 確認ダイアログを非表示にする(デフォルト)
				typeExcel.InvokeMember( "DisplayAlerts", BindingFlags.SetProperty, null, excel, new object[]{false} );

				// Excel.Application.WorkBook を作成
				workBooks = typeExcel.InvokeMember( "Workbooks", BindingFlags.GetProperty, null, excel, null );
				Type typeWorkBooks = Type.GetTypeFromHandle( Type.GetTypeHandle( workBooks ) );
				// Workbooks.Add with no argument creates a new workbook with Excel's default
				// number of sheets.
				workBook = typeWorkBooks.InvokeMember( "Add", BindingFlags.InvokeMethod, null, workBooks, null );
				typeWorkbook = Type.GetTypeFromHandle( Type.GetTypeHandle( workBook ) );
				sheets = typeWorkbook.InvokeMember( "Worksheets", BindingFlags.GetProperty, null, workBook, null );
				Type typeSheets = Type.GetTypeFromHandle( Type.GetTypeHandle( sheets ) );
				// The count is read again after each delete because Delete shrinks the collection;
				// with 3 sheets the loop deletes sheet 3, then sheet 2, and stops when only sheet
				// 1 is left.
				int count = ( int )typeSheets.InvokeMember( "Count", BindingFlags.GetProperty, null, sheets, null );
				while ( count > 1 )
				{
					// Deleting from the last index down keeps index 1 valid, and DisplayAlerts was
					// turned off above so Delete does not wait for a confirmation.
					workSheet = typeSheets.InvokeMember( "Item", BindingFlags.GetProperty, null, sheets, new object[]{count} );
					typeWorkSheet= Type.GetTypeFromHandle( Type.GetTypeHandle( workSheet ) );
					typeWorkSheet.InvokeMember( "Delete", BindingFlags.InvokeMethod, null, workSheet, null );
					count = ( int )typeSheets.InvokeMember( "Count", BindingFlags.GetProperty, null, sheets, null );
				}
				// The sole remaining sheet becomes the current worksheet and is named from
				// FileName.
				workSheet = typeSheets.InvokeMember( "Item", BindingFlags.GetProperty, null, sheets, new object[]{1} );
				typeWorkSheet = Type.GetTypeFromHandle( Type.GetTypeHandle( workSheet ) );
				typeWorkSheet.InvokeMember( "Name", BindingFlags.SetProperty, null, workSheet, new object[]{fileName} );

				// ページ設定を反映する
				SetPageSetup();
				isExcelOpen = true;
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
		}

		/// <summary>
		/// ブックを開きます
		/// </summary>
		/// <param name="filePath"></param>
		/// <returns></returns>
		public bool Open( string filePath )
		{
			// Follows the same creation steps as Open() but opens an existing workbook; sheet
			// count, sheet names and page setup stay as they are in the file, and SetPageSetup is
			// not called.
			try
			{
				// Excel.Application を作成
				excel = Microsoft.VisualBasic.Interaction.CreateObject( "Excel.Application" );
				typeExcel = Type.GetTypeFromHandle( Type.GetTypeHandle( excel ) );

				// 確認ダイアログを非表示にする(デフォルト)
				typeExcel.InvokeMember( "DisplayAlerts", BindingFlags.SetProperty, null, excel, new object[]{false} );

				// Excel.Application.WorkBook を作成
				workBooks = typeExcel.InvokeMember( "Workbooks", BindingFlags.GetProperty, null, excel, null );
				Type typeWorkBooks = Type.GetTypeFromHandle( Type.GetTypeHandle( workBooks ) );
				// The filePath argument goes straight to Workbooks.Open; the FilePath property is
				// left unchanged, so SaveClose saves to whatever FilePath holds.
				workBook = typeWorkBooks.InvokeMember( "Open", BindingFlags.InvokeMethod, null, workBooks, new object[]{filePath} );
				typeWorkbook = Type.GetTypeFromHandle( Type.GetTypeHandle( workBook ) );
				sheets = typeWorkbook.InvokeMember( "Worksheets", BindingFlags.GetProperty, null, workBook, null );
				Type typeSheets = Type.GetTypeFromHandle( Type.GetTypeHandle( sheets ) );
				// Sheet 1 of the opened workbook becomes the current worksheet.
				workSheet = typeSheets.InvokeMember( "Item", BindingFlags.GetProperty, null, sheets, new object[]{1} );
				typeWorkSheet = Type.GetTypeFromHandle( Type.GetTypeHandle( workSheet ) );
				isExcelOpen = true;
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
		}

		/// <summary>
		/// Excelを閉じます
		/// </summary>
		/// <returns></returns>
		public bool Close()
		{
			// Excelプロセスを終了
			try
			{
				// Order matters: the sheet wrappers go first, then the workbook is closed with
				// SaveChanges false, discarding anything not saved by SaveClose, then released,
				// and Excel is told to Quit before its own reference is dropped.
				ReleaseComObject( workSheet );
				ReleaseComObject( sheets );
				typeWorkbook.InvokeMember( "Close", BindingFlags.InvokeMethod, null, workBook, new object[]{false} );
				ReleaseComObject( workBook );
				ReleaseComObject( workBooks );
				typeExcel.InvokeMember( "Quit", BindingFlags.InvokeMethod, null, excel, null );
				ReleaseComObject( excel );

				// A full collection lets the runtime finalize wrappers that were never released
				// explicitly, such as sheets fetched and then overwritten in Open's delete loop.
				GC.Collect();

				// If any step above throws, isExcelOpen stays true and Dispose will call Close
				// again.
				isExcelOpen = false;
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
		}

		/// <summary>
		/// Excelに出力し、Excelを閉くます
		/// </summary>
		/// <param name="open">Excelを開くか</param>
		/// <returns></returns>
		public bool SaveClose( bool open )
		{
			// Declared outside the try so the finally block can release it on every path.
			object range = null;

			try
			{
				// 先頭シートを選択
				Type typeSheets = Type.GetTypeFromHandle( Type.GetTypeHandle( sheets ) );
				// Sheet 1 is selected, and A1 on it, so the saved file opens at the top of the
				// first sheet; typeWorkSheet works here because the call goes by name.
				workSheet = typeSheets.InvokeMember( "Item", BindingFlags.GetProperty, null, sheets, new object[]{1} );
				typeWorkSheet.InvokeMember( "Select", BindingFlags.InvokeMethod, null, workSheet, null );
				// Application.Range resolves against the active sheet, which the Select above has
				// just made sheet 1.
				range = typeExcel.InvokeMember( "Range", BindingFlags.GetProperty, null, excel, new object[]{"A1"} );
				Type typeRange = Type.GetTypeFromHandle( Type.GetTypeHandle( range ) );
				typeRange.InvokeMember( "Select", BindingFlags.InvokeMethod, null, range, null );
				ReleaseComObject( range );

				// 名前を付けて保存時に上書を確認するメッセージ
				typeExcel.InvokeMember( "DisplayAlerts", BindingFlags.SetProperty, null, excel, new object[]{false} );

				// 名前を付けて保存
				typeWorkbook.InvokeMember( "SaveAs", BindingFlags.InvokeMethod, null, workBook, new object[]{filePath} );

				// 確認ダイアログを表示する(デフォルト)
				typeExcel.InvokeMember( "DisplayAlerts", BindingFlags.SetProperty, null, excel, new object[]{true} );

				// Excelを閉じます
				Close();
				// Close runs before FileOpen, so the workbook is no longer open in the automated
				// instance when the saved file is opened again.
				if( open )
				{
					FileOpen();
				}
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( range );
			}
		}

		/// <summary>
		/// Excelを出力・閉じます
		/// </summary>
		/// <returns></returns>
		public bool SaveClose()
		{
			// Saves and closes without opening the file afterwards.
			return SaveClose( false );
		}

		/// <summary>
		/// Excelを開きます
		/// </summary>
		/// <returns></returns>
		public bool FileOpen()
		{
			try
			{
				// Process.Start is given the file path itself, so the file is opened by whatever
				// program the shell associates with its extension.
				if (File.Exists(filePath))
				{
					// Excelを開く
					Process.Start(filePath);
				}
				else
				{
					// A missing file shows a message but the method still returns true; only an
					// exception, for example from Process.Start, leads to false.
					MessageBox.Show("Excel出力に失敗しました。" + filePath + "が存在しません。", 
						Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand);
				}
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
		}
		#endregion Application

		#region PageSetup

		/// <summary>
		/// ページ設定を行います。
		/// </summary>
		/// <returns></returns>
		public bool SetPageSetup()
		{
			// Each intermediate COM object is declared outside the try so the finally can release
			// it whether or not a step fails; steps after a failing one are skipped.
			object pageSetup = null;
			object font = null;
			object cells = null;

			try
			{
				// Acts on the current worksheet only, so each sheet made by SheetAdd needs its own
				// call.
				pageSetup = typeWorkSheet.InvokeMember( "PageSetup", BindingFlags.GetProperty, null, workSheet, null );
				Type typePageSetup = Type.GetTypeFromHandle( Type.GetTypeHandle( pageSetup ) );

				typePageSetup.InvokeMember( "LeftHeader", BindingFlags.SetProperty, null, pageSetup, new object[]{leftHeader} );
				typePageSetup.InvokeMember( "CenterHeader", BindingFlags.SetProperty, null, pageSetup, new object[]{centerHeader} );
				typePageSetup.InvokeMember( "RightHeader", BindingFlags.SetProperty, null, pageSetup, new object[]{rightHeader} );
				typePageSetup.InvokeMember( "LeftFooter", BindingFlags.SetProperty, null, pageSetup, new object[]{leftFooter} );
				typePageSetup.InvokeMember( "CenterFooter", BindingFlags.SetProperty, null, pageSetup, new object[]{centerFooter} );
				typePageSetup.InvokeMember( "RightFooter", BindingFlags.SetProperty, null, pageSetup, new object[]{rightFooter} );
				typePageSetup.InvokeMember( "PrintTitleRows", BindingFlags.SetProperty, null, pageSetup, new object[]{printTitleRows} );
				typePageSetup.InvokeMember( "PrintTitleColumns", BindingFlags.SetProperty, null, pageSetup, new object[]{printTitleColumns} );
				// Each margin is converted through Application.InchesToPoints before it is set;
				// with the defaults, topMargin 1.0 becomes 72 points and bottomMargin 0.8 becomes
				// 57.6.
				typePageSetup.InvokeMember( "LeftMargin", BindingFlags.SetProperty, null, pageSetup, new object[]{typeExcel.InvokeMember( "InchesToPoints", BindingFlags.InvokeMethod, null, excel, new object[]{leftMargin} )} );
				typePageSetup.InvokeMember( "RightMargin", BindingFlags.SetProperty, null, pageSetup, new object[]{typeExcel.InvokeMember( "InchesToPoints", BindingFlags.InvokeMethod, null, excel, new object[]{rightMargin} )} );
				typePageSetup.InvokeMember( "TopMargin", BindingFlags.SetProperty, null, pageSetup, new object[]{typeExcel.InvokeMember( "InchesToPoints", BindingFlags.InvokeMethod, null, excel, new object[]{topMargin} )} );
				typePageSetup.InvokeMember( "BottomMargin", BindingFlags.SetProperty, null, pageSetup, new object[]{typeExcel.InvokeMember( "InchesToPoints", BindingFlags.InvokeMethod, null, excel, new object[]{bottomMargin} )} );
				typePageSetup.InvokeMember( "CenterHorizontally", BindingFlags.SetProperty, null, pageSetup, new object[]{centerHorizontally} );
				typePageSetup.InvokeMember( "CenterVertically", BindingFlags.SetProperty, null, pageSetup, new object[]{centerVertically} );
				// The enum values are boxed and reach Excel as their underlying numbers, which
				// Excel reads as its own constants.
				typePageSetup.InvokeMember( "Orientation", BindingFlags.SetProperty, null, pageSetup, new object[]{orientation} );
				typePageSetup.InvokeMember( "PaperSize", BindingFlags.SetProperty, null, pageSetup, new object[]{paperSize} );
				// With the defaults, Zoom false hands scaling over to the two FitToPages values
				// set next.
				typePageSetup.InvokeMember( "Zoom", BindingFlags.SetProperty, null, pageSetup, new object[]{zoom} );
				typePageSetup.InvokeMember( "FitToPagesWide", BindingFlags.SetProperty, null, pageSetup, new object[]{fitToPagesWide} );
				typePageSetup.InvokeMember( "FitToPagesTall", BindingFlags.SetProperty, null, pageSetup, new object[]{fitToPagesTall} );

				// Worksheet.Cells with no arguments covers every cell, so wrap, top alignment and
				// font become the defaults for the whole sheet.
				cells = typeWorkSheet.InvokeMember( "Cells", BindingFlags.GetProperty, null, workSheet, null );
				Type typeCells = Type.GetTypeFromHandle( Type.GetTypeHandle( cells ) );
				typeCells.InvokeMember( "WrapText", BindingFlags.SetProperty, null, cells, new object[]{wrapText} );
				typeCells.InvokeMember( "VerticalAlignment", BindingFlags.SetProperty, null, cells, new object[]{XlVAlign.xlVAlignTop} );

				font = typeCells.InvokeMember( "Font", BindingFlags.GetProperty, null, cells, null );
				Type typeFont = Type.GetTypeFromHandle( Type.GetTypeHandle( font ) );
				typeFont.InvokeMember( "Name", BindingFlags.SetProperty, null, font, new object[]{fontName} );
				typeFont.InvokeMember( "Size", BindingFlags.SetProperty, null, font, new object[]{fontSize} );

				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( pageSetup );
				ReleaseComObject( font );
				ReleaseComObject( cells );
			}
		}

		/// <summary>
		/// COMオブジェクトを解放する
		/// </summary>
		/// <param name="com"></param>
		/// <returns></returns>
		private bool ReleaseComObject( object com )
		{
			try
			{
				// Null and non-COM values are skipped, so the method may be called on fields and
				// locals that were never filled.
				if( ( com != null ) && ( Marshal.IsComObject( com ) ) )
				{
					int count;
					do
					{
						// Marshal.ReleaseComObject returns the wrapper's remaining reference
						// count; the loop calls it until that reaches 0, e.g. a count of 3 gives
						// returns of 2, 1 and 0, so the wrapper lets go of the COM object now
						// rather than at garbage collection.
						count = Marshal.ReleaseComObject( com );
					}
					while( count > 0 );
				}
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				com = null;
			}
		}
		#endregion PageSetup

		#region Rows

		/// <summary>
		/// 指定したセル範囲を削除
		/// </summary>
		/// <param name="range"></param>
		/// <returns></returns>
		public bool RowsDelete( string range )
		{
			try
			{
				// Deletes the addressed cells and shifts the cells below them up.
				return RangeDelete( range, XlDirection.xlUp );
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
		}

		/// <summary>
		/// 指定した範囲の行の高さを自動調整するかどうかを指定します
		/// </summary>
		/// <param name="range"></param>
		/// <param name="fix"></param>
		/// <returns></returns>
		public bool RowsEntireRowAutoFit( string range, bool fix )
		{
			object rows = null;
			object entireRow = null;

			try
			{
				// Worksheet.Rows with an address argument returns the rows it names, e.g. "2:4".
				rows = typeWorkSheet.InvokeMember( "Rows", BindingFlags.GetProperty, null, workSheet, new object[]{range} );
				Type typeRows = Type.GetTypeFromHandle( Type.GetTypeHandle( rows ) );
				// EntireRow is read through typeWorkSheet on the rows object; since the call goes
				// by name, the Type it comes from does not change the result.
				entireRow = typeWorkSheet.InvokeMember( "EntireRow", BindingFlags.GetProperty, null, rows, null );
				Type typeEntireRow = Type.GetTypeFromHandle( Type.GetTypeHandle( entireRow ) );
				typeEntireRow.InvokeMember( "AutoFit", BindingFlags.InvokeMethod, null, entireRow, null );
				// With fix, the height AutoFit produced is read and written back so it becomes an
				// explicit row height; if the returned value is not a double the cast throws and
				// the method returns false.
				if( fix )
				{
					double height = ( double )typeRows.InvokeMember( "RowHeight", BindingFlags.GetProperty, null, rows, null );
					typeRows.InvokeMember( "RowHeight", BindingFlags.SetProperty, null, rows, new object[]{height} );
				}
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( rows );
				ReleaseComObject( entireRow );
			}
		}

		/// <summary>
		/// 指定した範囲の行の高さを自動調整するかどうかを指定します
		/// </summary>
		/// <param name="range"></param>
		/// <returns></returns>
		public bool RowsEntireRowAutoFit( string range )
		{
			try
			{
				// Auto-fits the rows without fixing the resulting height.
				return RowsEntireRowAutoFit( range, false );
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
		}

		/// <summary>
		/// 指定したセル範囲の高さを変更
		/// </summary>
		/// <param name="range"></param>
		/// <param name="rowHeight"></param>
		/// <returns></returns>
		public bool RowsRowHeight( string range, double rowHeight )
		{
			object rows = null;

			try
			{
				rows = typeWorkSheet.InvokeMember( "Rows", BindingFlags.GetProperty, null, workSheet, new object[]{range} );
				Type typeRows = Type.GetTypeFromHandle( Type.GetTypeHandle( rows ) );
				// RowHeight is measured in points.
				typeRows.InvokeMember( "RowHeight", BindingFlags.SetProperty, null, rows, new object[]{rowHeight} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( rows );
			}
		}
		#endregion Rows

		#region Columns

		/// <summary>
		/// 指定したセルの列の幅を変更
		/// </summary>
		/// <param name="range"></param>
		/// <param name="columnWidth"></param>
		/// <returns></returns>
		public bool ColumnsColumnWidth( string range, double columnWidth )
		{
			object columns = null;

			try
			{
				// Worksheet.Columns with an address such as "B:D" names whole columns.
				columns = typeWorkSheet.InvokeMember( "Columns", BindingFlags.GetProperty, null, workSheet, new object[]{range} );
				Type typeColumns = Type.GetTypeFromHandle( Type.GetTypeHandle( columns ) );
				// ColumnWidth is measured in characters of the standard font, not in points.
				typeColumns.InvokeMember( "ColumnWidth", BindingFlags.SetProperty, null, columns, new object[]{columnWidth} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( columns );
			}
		}

		/// <summary>
		/// 指定したセル範囲を削除
		/// </summary>
		/// <param name="range"></param>
		/// <returns></returns>
		public bool ColumnsDelete( string range )
		{
			try
			{
				// Deletes the addressed cells and shifts the cells on their right to the left.
				return RangeDelete( range, XlDirection.xlToLeft );
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
		}

		/// <summary>
		/// 列を自動調整を行います。
		/// </summary>
		/// <param name="range"></param>
		/// <param name="fix"></param>
		/// <returns></returns>
		public bool ColumnsEntireColumnAutoFit( string range, bool fix )
		{
			object entireColumn = null;
			object columns = null;

			try
			{
				columns = typeWorkSheet.InvokeMember( "Columns", BindingFlags.GetProperty, null, workSheet, new object[]{range} );
				Type typeColumns = Type.GetTypeFromHandle( Type.GetTypeHandle( columns ) );
				entireColumn = typeWorkSheet.InvokeMember( "EntireColumn", BindingFlags.GetProperty, null, columns, null );
				Type typeEntireColumn = Type.GetTypeFromHandle( Type.GetTypeHandle( entireColumn ) );
				typeEntireColumn.InvokeMember( "AutoFit", BindingFlags.InvokeMethod, null, columns, null );
				// With fix, the width AutoFit produced is read back and stored as an explicit
				// column width; a returned value that is not a double makes the cast throw and the
				// method return false.
				if( fix )
				{
					double width = ( double )typeColumns.InvokeMember( "ColumnWidth", BindingFlags.GetProperty, null, columns, null );
					typeColumns.InvokeMember( "ColumnWidth", BindingFlags.SetProperty, null, columns, new object[]{width} );
				}
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( columns );
				ReleaseComObject( entireColumn );
			}
		}

		/// <summary>
		/// 列を自動調整を行います。
		/// </summary>
		/// <param name="range"></param>
		/// <returns></returns>
		public bool ColumnsEntireColumnAutoFit( string range )
		{
			try
			{
				// Auto-fits the columns without fixing the resulting width.
				return ColumnsEntireColumnAutoFit( range, false );
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
		}

		/// <summary>
		/// 指定したセルの水平方向の配置を変更
		/// </summary>
		/// <param name="range"></param>
		/// <param name="hAlign"></param>
		/// <returns></returns>
		public bool ColumnsHorizontalAlignment( string range, XlHAlign hAlign )
		{
			object columns = null;

			try
			{
				columns = typeWorkSheet.InvokeMember( "Columns", BindingFlags.GetProperty, null, workSheet, new object[]{range} );
				Type typeColumns = Type.GetTypeFromHandle( Type.GetTypeHandle( columns ) );
				// Applies to whole columns named by range, unlike RangeHorizontalAlignment, which
				// covers only the addressed cells.
				typeColumns.InvokeMember( "HorizontalAlignment", BindingFlags.SetProperty, null, columns, new object[]{hAlign} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( columns );
			}
		}

		/// <summary>
		/// 指定したセルの表示形式を数値
		/// </summary>
		/// <param name="range"></param>
		/// <param name="numberFormatLocal"></param>
		/// <returns></returns>
		public bool ColumnsNumberFormatLocal( string range, string numberFormatLocal )
		{
			object columns = null;

			try
			{
				columns = typeWorkSheet.InvokeMember( "Columns", BindingFlags.GetProperty, null, workSheet, new object[]{range} );
				Type typeColumns = Type.GetTypeFromHandle( Type.GetTypeHandle( columns ) );
				// NumberFormatLocal takes the format code in the language of the user's Excel
				// settings.
				typeColumns.InvokeMember( "NumberFormatLocal", BindingFlags.SetProperty, null, columns, new object[]{numberFormatLocal} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( columns );
			}
		}

		/// <summary>
		/// 指定したセルの垂直方向の配置を変更
		/// </summary>
		/// <param name="range"></param>
		/// <param name="vAlign"></param>
		/// <returns></returns>
		public bool ColumnsVerticalAlignment( string range, XlVAlign vAlign )
		{
			object columns = null;

			try
			{
				columns = typeWorkSheet.InvokeMember( "Columns", BindingFlags.GetProperty, null, workSheet, new object[]{range} );
				Type typeColumns = Type.GetTypeFromHandle( Type.GetTypeHandle( columns ) );
				typeColumns.InvokeMember( "VerticalAlignment", BindingFlags.SetProperty, null, columns, new object[]{vAlign} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( columns );
			}
		}
		#endregion Columns

		#region Cells

		/// <summary>
		/// 指定したセルに画像を貼り付けます
		/// </summary>
		/// <param name="rowIndex"></param>
		/// <param name="columnIndex"></param>
		/// <param name="fileName"></param>
		/// <returns></returns>
		public bool CellsAddPicture( int rowIndex, int columnIndex, string fileName )
		{
			try
			{
				// Picks the target with Worksheet.Cells(row, column), both 1-based, and leaves
				// sizing and placement to PicturesInsert.
				return PicturesInsert( fileName, "Cells", new object[]{rowIndex, columnIndex} );
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
		}

		/// <summary>
		/// 指定したセルの罫線の種類を変更
		/// </summary>
		/// <param name="rowIndex"></param>
		/// <param name="columnIndex"></param>
		/// <param name="bordersIndex"></param>
		/// <param name="lineStyle"></param>
		/// <returns></returns>
		public bool CellsBorders( int rowIndex, int columnIndex, XlBordersIndex bordersIndex, XlLineStyle lineStyle )
		{
			object cells = null;
			object borders = null;
			object border = null;

			try
			{
				// Cells(rowIndex, columnIndex) addresses one cell by 1-based row and column, e.g.
				// (2, 3) is C2; ToAlphabet gives the letters needed to write the same address as a
				// string.
				cells = typeWorkSheet.InvokeMember( "Cells", BindingFlags.GetProperty, null, workSheet, new object[]{rowIndex, columnIndex} );
				Type typeCells = Type.GetTypeFromHandle( Type.GetTypeHandle( cells ) );
				borders = typeCells.InvokeMember( "Borders", BindingFlags.GetProperty, null, cells, null );
				Type typeBorders = Type.GetTypeFromHandle( Type.GetTypeHandle( borders ) );
				// Borders.Item picks a single edge by its XlBordersIndex, so only that edge's
				// style changes.
				border = typeBorders.InvokeMember( "Item", BindingFlags.GetProperty, null, borders, new object[]{bordersIndex} );
				Type typeBorder = Type.GetTypeFromHandle( Type.GetTypeHandle( border ) );
				typeBorder.InvokeMember( "LineStyle", BindingFlags.SetProperty, null, border, new object[]{lineStyle} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( cells );
				ReleaseComObject( borders );
				ReleaseComObject( border );
			}
		}

		/// <summary>
		/// 指定したセルを削除(右のセルを上に詰める)
		/// </summary>
		/// <param name="rowIndex"></param>
		/// <param name="columnIndex"></param>
		/// <returns></returns>
		public bool CellsDelete( int rowIndex, int columnIndex, XlDirection direction )
		{
			object cells = null;

			try
			{
				cells = typeWorkSheet.InvokeMember( "Cells", BindingFlags.GetProperty, null, workSheet, new object[]{rowIndex , columnIndex} );
				Type typeCells = Type.GetTypeFromHandle( Type.GetTypeHandle( cells ) );
				// Delete takes Shift as a named argument: the last InvokeMember parameter lists
				// the names for the args array, so direction binds to Shift.
				typeCells.InvokeMember( "Delete", BindingFlags.InvokeMethod, null, cells, new object[]{direction}, null, null, new string[]{"Shift"} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( cells );
			}
		}

		/// <summary>
		/// 指定したセルの太字を変更
		/// </summary>
		/// <param name="rowIndex"></param>
		/// <param name="columnIndex"></param>
		/// <param name="bold"></param>
		/// <returns></returns>
		public bool CellsFontBold( int rowIndex, int columnIndex, bool bold )
		{
			object cells = null;
			object font = null;

			try
			{
				// Each CellsFont method follows the same chain, worksheet, Cells(row, column),
				// Font, then one property, and releases both wrappers in finally even when a step
				// throws.
				cells = typeWorkSheet.InvokeMember( "Cells", BindingFlags.GetProperty, null, workSheet, new object[]{rowIndex, columnIndex} );
				Type typeCells = Type.GetTypeFromHandle( Type.GetTypeHandle( cells ) );
				font = typeCells.InvokeMember( "Font", BindingFlags.GetProperty, null, cells, null );
				Type typeFont = Type.GetTypeFromHandle( Type.GetTypeHandle( font ) );
				typeFont.InvokeMember( "Bold", BindingFlags.SetProperty, null, font, new object[]{bold} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( cells );
				ReleaseComObject( font );
			}
		}

		/// <summary>
		/// 指定したセルの色を変更
		/// </summary>
		/// <param name="rowIndex"></param>
		/// <param name="columnIndex"></param>
		/// <param name="color"></param>
		/// <returns></returns>
		public bool CellsFontColor( int rowIndex, int columnIndex, System.Drawing.Color color )
		{
			object cells = null;
			object font = null;

			try
			{
				cells = typeWorkSheet.InvokeMember( "Cells", BindingFlags.GetProperty, null, workSheet, new object[]{rowIndex, columnIndex} );
				Type typeCells = Type.GetTypeFromHandle( Type.GetTypeHandle( cells ) );
				font = typeCells.InvokeMember( "Font", BindingFlags.GetProperty, null, cells, null );
				Type typeFont = Type.GetTypeFromHandle( Type.GetTypeHandle( font ) );
				// ColorTranslator.ToWin32 packs the color as red + green × 256 + blue × 65536, the
				// layout Excel's Color property reads; pure red becomes 255 and pure blue
				// 16711680.
				typeFont.InvokeMember( "Color", BindingFlags.SetProperty, null, font, new object[]{ColorTranslator.ToWin32( color )} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( cells );
				ReleaseComObject( font );
			}
		}

		/// <summary>
		/// 指定したセルのフォントスタイルを変更
		/// </summary>
		/// <param name="rowIndex"></param>
		/// <param name="columnIndex"></param>
		/// <param name="fontStyle"></param>
		/// <returns></returns>
		public bool CellsFontFontStyle( int rowIndex, int columnIndex, string fontStyle )
		{
			object cells = null;
			object font = null;

			try
			{
				cells = typeWorkSheet.InvokeMember( "Cells", BindingFlags.GetProperty, null, workSheet, new object[]{rowIndex, columnIndex} );
				Type typeCells = Type.GetTypeFromHandle( Type.GetTypeHandle( cells ) );
				font = typeCells.InvokeMember( "Font", BindingFlags.GetProperty, null, cells, null );
				Type typeFont = Type.GetTypeFromHandle( Type.GetTypeHandle( font ) );
				// FontStyle takes a style name string, passed on without any check.
				typeFont.InvokeMember( "FontStyle", BindingFlags.SetProperty, null, font, new object[]{fontStyle} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( cells );
				ReleaseComObject( font );
			}
		}

		/// <summary>
		/// 指定したセルの斜体を変更
		/// </summary>
		/// <param name="rowIndex"></param>
		/// <param name="columnIndex"></param>
		/// <param name="italic"></param>
		/// <returns></returns>
		public bool CellsFontItalic(int rowIndex, int columnIndex, bool italic)
		{
			object cells = null;
			object font = null;

			try
			{
				cells = typeWorkSheet.InvokeMember("Cells", BindingFlags.GetProperty, null, workSheet, new object[] { rowIndex, columnIndex });
				Type typeCells = Type.GetTypeFromHandle(Type.GetTypeHandle(cells));
				font = typeCells.InvokeMember("Font", BindingFlags.GetProperty, null, cells, null);
				Type typeFont = Type.GetTypeFromHandle(Type.GetTypeHandle(font));
				typeFont.InvokeMember("Italic", BindingFlags.SetProperty, null, font, new object[] { italic });
				return true;
			}
			catch (Exception ex)
			{
				CatchException(ex);
				return false;
			}
			finally
			{
				ReleaseComObject(cells);
				ReleaseComObject(font);
			}
		}

		/// <summary>
		/// 指定したセルのフォント名を変更
		/// </summary>
		/// <param name="rowIndex"></param>
		/// <param name="columnIndex"></param>
		/// <param name="name"></param>
		/// <returns></returns>
		public bool CellsFontName( int rowIndex, int columnIndex, string name )
		{
			object cells = null;
			object font = null;

			try
			{
				cells = typeWorkSheet.InvokeMember( "Cells", BindingFlags.GetProperty, null, workSheet, new object[]{rowIndex, columnIndex} );
				Type typeCells = Type.GetTypeFromHandle( Type.GetTypeHandle( cells ) );
				font = typeCells.InvokeMember( "Font", BindingFlags.GetProperty, null, cells, null );
				Type typeFont = Type.GetTypeFromHandle( Type.GetTypeHandle( font ) );
				typeFont.InvokeMember( "Name", BindingFlags.SetProperty, null, font, new object[]{name} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( cells );
				ReleaseComObject( font );
			}
		}

		/// <summary>
		/// 指定したセルのフォントサイズを変更
		/// </summary>
		/// <param name="rowIndex"></param>
		/// <param name="columnIndex"></param>
		/// <param name="size"></param>
		/// <returns></returns>
		public bool CellsFontSize( int rowIndex, int columnIndex, int size )
		{
			object cells = null;
			object font = null;

			try
			{
				cells = typeWorkSheet.InvokeMember( "Cells", BindingFlags.GetProperty, null, workSheet, new object[]{rowIndex, columnIndex} );
				Type typeCells = Type.GetTypeFromHandle( Type.GetTypeHandle( cells ) );
				font = typeCells.InvokeMember( "Font", BindingFlags.GetProperty, null, cells, null );
				Type typeFont = Type.GetTypeFromHandle( Type.GetTypeHandle( font ) );
				// Size is measured in points.
				typeFont.InvokeMember( "Size", BindingFlags.SetProperty, null, font, new object[]{size} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( cells );
				ReleaseComObject( font );
			}
		}

		/// <summary>
		/// 指定したセルの下線の種類を変更
		/// </summary>
		/// <param name="rowIndex"></param>
		/// <param name="columnIndex"></param>
		/// <param name="underlineStyle"></param>
		/// <returns></returns>
		public bool CellsFontUnderline( int rowIndex, int columnIndex, XlUnderlineStyle underlineStyle )
		{
			object cells = null;
			object font = null;

			try
			{
				cells = typeWorkSheet.InvokeMember( "Cells", BindingFlags.GetProperty, null, workSheet, new object[]{rowIndex, columnIndex} );
				Type typeCells = Type.GetTypeFromHandle( Type.GetTypeHandle( cells ) );
				font = typeCells.InvokeMember( "Font", BindingFlags.GetProperty, null, cells, null );
				Type typeFont = Type.GetTypeFromHandle( Type.GetTypeHandle( font ) );
				typeFont.InvokeMember( "Underline", BindingFlags.SetProperty, null, font, new object[]{underlineStyle} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( cells );
				ReleaseComObject( font );
			}
		}

		/// <summary>
		/// 指定したセルの数式を変更
		/// </summary>
		/// <param name="rowIndex"></param>
		/// <param name="columnIndex"></param>
		/// <param name="formula"></param>
		/// <returns></returns>
		public bool CellsFormula( int rowIndex, int columnIndex, string formula )
		{
			object cells = null;
			
			try
			{
				cells = typeWorkSheet.InvokeMember( "Cells", BindingFlags.GetProperty, null, workSheet, new object[]{rowIndex, columnIndex} );
				Type typeCells = Type.GetTypeFromHandle( Type.GetTypeHandle( cells ) );
				// Formula takes A1-style text such as "=SUM(A1:A3)".
				typeCells.InvokeMember( "Formula", BindingFlags.SetProperty, null, cells, new object[]{formula} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( cells );
			}
		}

		/// <summary>
		/// 指定したセルの行列式を変更
		/// </summary>
		/// <param name="rowIndex"></param>
		/// <param name="columnIndex"></param>
		/// <param name="formulaR1C1"></param>
		/// <returns></returns>
		public bool CellsFormulaR1C1( int rowIndex, int columnIndex, string formulaR1C1 )
		{
			object cells = null;

			try
			{
				cells = typeWorkSheet.InvokeMember( "Cells", BindingFlags.GetProperty, null, workSheet, new object[]{rowIndex, columnIndex} );
				Type typeCells = Type.GetTypeFromHandle( Type.GetTypeHandle( cells ) );
				// FormulaR1C1 takes row/column-relative text, e.g. "=R[-1]C" refers to the cell
				// directly above.
				typeCells.InvokeMember( "FormulaR1C1", BindingFlags.SetProperty, null, cells, new object[]{formulaR1C1} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( cells );
			}
		}

		/// <summary>
		/// 指定したセルの水平方向の配置を変更
		/// </summary>
		/// <param name="rowIndex"></param>
		/// <param name="columnIndex"></param>
		/// <param name="hAlign"></param>
		/// <returns></returns>
		public bool CellsHorizontalAlignment( int rowIndex, int columnIndex, XlHAlign hAlign )
		{
			object cells = null;

			try
			{
				cells = typeWorkSheet.InvokeMember( "Cells", BindingFlags.GetProperty, null, workSheet, new object[]{rowIndex, columnIndex} );
				Type typeCells = Type.GetTypeFromHandle( Type.GetTypeHandle( cells ) );
				typeCells.InvokeMember( "HorizontalAlignment", BindingFlags.SetProperty, null, cells, new object[]{hAlign} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( cells );
			}
		}

		/// <summary>
		/// 指定したセルの色を変更
		/// </summary>
		/// <param name="rowIndex"></param>
		/// <param name="columnIndex"></param>
		/// <param name="color"></param>
		/// <returns></returns>
		public bool CellsInteriorColor( int rowIndex, int columnIndex, System.Drawing.Color color )
		{
			object cells = null;
			object interior = null;

			try
			{
				cells = typeWorkSheet.InvokeMember( "Cells", BindingFlags.GetProperty, null, workSheet, new object[]{rowIndex, columnIndex} );
				Type typeCells = Type.GetTypeFromHandle( Type.GetTypeHandle( cells ) );
				interior = typeCells.InvokeMember( "Interior", BindingFlags.GetProperty, null, cells, null );
				Type typeInterior = Type.GetTypeFromHandle( Type.GetTypeHandle( interior ) );
				// The fill color is converted with ColorTranslator.ToWin32 in the same way as the
				// font color.
				typeInterior.InvokeMember( "Color", BindingFlags.SetProperty, null, interior, new object[]{ColorTranslator.ToWin32( color )} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( cells );
				ReleaseComObject( interior );
			}
		}

		/// <summary>
		/// 指定したセルをセル結合
		/// </summary>
		/// <param name="rowIndex"></param>
		/// <param name="columnIndex"></param>
		/// <returns></returns>
		public bool CellsMerge( int rowIndex, int columnIndex )
		{
			object cells = null;

			try
			{
				cells = typeWorkSheet.InvokeMember( "Cells", BindingFlags.GetProperty, null, workSheet, new object[]{rowIndex, columnIndex} );
				Type typeCells = Type.GetTypeFromHandle( Type.GetTypeHandle( cells ) );
				typeCells.InvokeMember( "Merge", BindingFlags.InvokeMethod, null, cells, null );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( cells );
			}
		}

		/// <summary>
		/// 指定したセル結合情報を変更
		/// </summary>
		/// <param name="rowIndex"></param>
		/// <param name="columnIndex"></param>
		/// <param name="mergeCells"></param>
		/// <returns></returns>
		public bool CellsMergeCells( int rowIndex, int columnIndex, bool mergeCells )
		{
			object cells = null;

			try
			{
				cells = typeWorkSheet.InvokeMember( "Cells", BindingFlags.GetProperty, null, workSheet, new object[]{rowIndex, columnIndex} );
				Type typeCells = Type.GetTypeFromHandle( Type.GetTypeHandle( cells ) );
				typeCells.InvokeMember( "MergeCells", BindingFlags.SetProperty, null, cells, new object[]{mergeCells} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( cells );
			}
		}

		/// <summary>
		/// 指定したセルの表示形式を変更
		/// </summary>
		/// <param name="rowIndex"></param>
		/// <param name="columnIndex"></param>
		/// <param name="numberFormatLocal"></param>
		/// <returns></returns>
		public bool CellsNumberFormatLocal( int rowIndex, int columnIndex, string numberFormatLocal )
		{
			object cells = null;

			try
			{
				cells = typeWorkSheet.InvokeMember( "Cells", BindingFlags.GetProperty, null, workSheet, new object[]{rowIndex, columnIndex} );
				Type typeCells = Type.GetTypeFromHandle( Type.GetTypeHandle( cells ) );
				typeCells.InvokeMember( "NumberFormatLocal", BindingFlags.SetProperty, null, cells, new object[]{numberFormatLocal} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( cells );
			}
		}

		/// <summary>
		/// 指定したセルの値を変更
		/// </summary>
		/// <param name="rowIndex"></param>
		/// <param name="columnIndex"></param>
		/// <param name="value"></param>
		/// <returns></returns>
		public bool CellsValue( int rowIndex, int columnIndex, object value )
		{
			object cells = null;

			try
			{
				cells = typeWorkSheet.InvokeMember( "Cells", BindingFlags.GetProperty, null, workSheet, new object[]{rowIndex, columnIndex} );
				Type typeCells = Type.GetTypeFromHandle( Type.GetTypeHandle( cells ) );
				// The value is passed to Excel without conversion.
				typeCells.InvokeMember( "Value", BindingFlags.SetProperty, null, cells, new object[]{value} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( cells );
			}
		}

		/// <summary>
		/// 指定したセルの垂直方向の配置を変更
		/// </summary>
		/// <param name="rowIndex"></param>
		/// <param name="columnIndex"></param>
		/// <param name="vAlign"></param>
		/// <returns></returns>
		public bool CellsVerticalAlignment( int rowIndex, int columnIndex, XlVAlign vAlign )
		{
			object cells = null;

			try
			{
				cells = typeWorkSheet.InvokeMember( "Cells", BindingFlags.GetProperty, null, workSheet, new object[]{rowIndex, columnIndex} );
				Type typeCells = Type.GetTypeFromHandle( Type.GetTypeHandle( cells ) );
				typeCells.InvokeMember( "VerticalAlignment", BindingFlags.SetProperty, null, cells, new object[]{vAlign} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( cells );
			}
		}

		/// <summary>
		/// 指定したセルの折り返し表示を変更
		/// </summary>
		/// <param name="rowIndex"></param>
		/// <param name="columnIndex"></param>
		/// <param name="wrapText"></param>
		/// <returns></returns>
		public bool CellsWrapText( int rowIndex, int columnIndex, bool wrapText )
		{
			object range = null;

			try
			{
				range = typeWorkSheet.InvokeMember( "Cells", BindingFlags.GetProperty, null, workSheet, new object[]{rowIndex, columnIndex} );
				Type typeRange = Type.GetTypeFromHandle( Type.GetTypeHandle( range ) );
				typeRange.InvokeMember( "WrapText", BindingFlags.SetProperty, null, range, new object[]{wrapText} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( range );
			}
		}
		#endregion Cells

		#region Range

		/// <summary>
		/// 指定したセルに画像を貼り付けます
		/// </summary>
		/// <param name="rangeString"></param>
		/// <param name="fileName"></param>
		/// <returns></returns>
		public bool RangeAddPicture( string rangeString, string fileName )
		{
			try
			{
				// Uses Worksheet.Range with the address, so a multi-cell address gives
				// PicturesInsert a larger box to fit the picture into.
				return PicturesInsert( fileName, "Range", new object[]{rangeString} );
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
		}

		/// <summary>
		/// 指定したセルの罫線の種類を変更
		/// </summary>
		/// <param name="rangeString"></param>
		/// <param name="bordersIndex"></param>
		/// <param name="lineStyle"></param>
		/// <returns></returns>
		public bool RangeBorders( string rangeString, XlBordersIndex bordersIndex, XlLineStyle lineStyle )
		{
			object range = null;
			object borders = null;
			object border = null;

			try
			{
				// rangeString is any address Worksheet.Range accepts, such as "A1:C3";
				// xlInsideHorizontal and xlInsideVertical have inner lines to style only on a
				// multi-cell range.
				range = typeWorkSheet.InvokeMember("Range", BindingFlags.GetProperty, null, workSheet, new object[]{rangeString});
				Type typeRange = Type.GetTypeFromHandle( Type.GetTypeHandle( range ) );
				borders = typeRange.InvokeMember( "Borders", BindingFlags.GetProperty, null, range, null );
				Type typeBorders = Type.GetTypeFromHandle( Type.GetTypeHandle( borders ) );
				border = typeBorders.InvokeMember( "Item", BindingFlags.GetProperty, null, borders, new object[]{bordersIndex} );
				Type typeBorder = Type.GetTypeFromHandle( Type.GetTypeHandle( border ) );
				typeBorder.InvokeMember( "LineStyle", BindingFlags.SetProperty, null, border, new object[]{lineStyle} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( range );
				ReleaseComObject( borders );
				ReleaseComObject( border );
			}
		}

		/// <summary>
		/// 指定したセルを削除(右のセルを上に詰める)
		/// </summary>
		/// <param name="rangeString"></param>
		/// <returns></returns>
		public bool RangeDelete( string rangeString, XlDirection direction )
		{
			object range = null;

			try
			{
				range = typeWorkSheet.InvokeMember( "Range", BindingFlags.GetProperty, null, workSheet, new object[]{rangeString} );
				Type typeRange = Type.GetTypeFromHandle( Type.GetTypeHandle( range ) );
				// Shift is passed by name as in CellsDelete; RowsDelete and ColumnsDelete both
				// come through here.
				typeRange.InvokeMember( "Delete", BindingFlags.InvokeMethod, null, range, new object[]{direction}, null, null, new string[]{"Shift"} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( range );
			}
		}

		/// <summary>
		/// 指定したセルの太字を変更
		/// </summary>
		/// <param name="rangeString"></param>
		/// <param name="bold"></param>
		/// <returns></returns>
		public bool RangeFontBold( string rangeString, bool bold )
		{
			object range = null;
			object font = null;

			try
			{
				// Each RangeFont method follows the same chain as its Cells counterpart, but
				// Range.Font covers every cell in the address at once.
				range = typeWorkSheet.InvokeMember( "Range", BindingFlags.GetProperty, null, workSheet, new object[]{rangeString} );
				Type typeRange = Type.GetTypeFromHandle( Type.GetTypeHandle( range ) );
				font = typeRange.InvokeMember( "Font", BindingFlags.GetProperty, null, range, null );
				Type typeFont = Type.GetTypeFromHandle( Type.GetTypeHandle( font ) );
				typeFont.InvokeMember( "Bold", BindingFlags.SetProperty, null, font, new object[]{bold} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( range );
				ReleaseComObject( font );
			}
		}

		/// <summary>
		/// 指定したセルの色を変更
		/// </summary>
		/// <param name="rangeString"></param>
		/// <param name="color"></param>
		/// <returns></returns>
		public bool RangeFontColor( string rangeString, System.Drawing.Color color )
		{
			object range = null;
			object font = null;

			try
			{
				range = typeWorkSheet.InvokeMember( "Range", BindingFlags.GetProperty, null, workSheet, new object[]{rangeString} );
				Type typeRange = Type.GetTypeFromHandle( Type.GetTypeHandle( range ) );
				font = typeRange.InvokeMember( "Font", BindingFlags.GetProperty, null, range, null );
				Type typeFont = Type.GetTypeFromHandle( Type.GetTypeHandle( font ) );
				typeFont.InvokeMember( "Color", BindingFlags.SetProperty, null, font, new object[]{ColorTranslator.ToWin32( color )} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( range );
				ReleaseComObject( font );
			}
		}

		/// <summary>
		/// 指定したセルのフォントスタイルを変更
		/// </summary>
		/// <param name="rangeString"></param>
		/// <param name="fontStyle"></param>
		/// <returns></returns>
		public bool RangeFontFontStyle( string rangeString, string fontStyle )
		{
			object range = null;
			object font = null;

			try
			{
				range = typeWorkSheet.InvokeMember( "Range", BindingFlags.GetProperty, null, workSheet, new object[]{rangeString} );
				Type typeRange = Type.GetTypeFromHandle( Type.GetTypeHandle( range ) );
				font = typeRange.InvokeMember( "Font", BindingFlags.GetProperty, null, range, null );
				Type typeFont = Type.GetTypeFromHandle( Type.GetTypeHandle( font ) );
				typeFont.InvokeMember( "FontStyle", BindingFlags.SetProperty, null, font, new object[]{fontStyle} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( range );
				ReleaseComObject( font );
			}
		}

		/// <summary>
		/// 指定したセルの斜体を変更
		/// </summary>
		/// <param name="rangeString"></param>
		/// <param name="italic"></param>
		/// <returns></returns>
		public bool RangeFontItalic( string rangeString, bool italic )
		{
			object range = null;
			object font = null;

			try
			{
				range = typeWorkSheet.InvokeMember( "Range", BindingFlags.GetProperty, null, workSheet, new object[]{rangeString} );
				Type typeRange = Type.GetTypeFromHandle( Type.GetTypeHandle( range ) );
				font = typeRange.InvokeMember( "Font", BindingFlags.GetProperty, null, range, null );
				Type typeFont = Type.GetTypeFromHandle( Type.GetTypeHandle( font ) );
				typeFont.InvokeMember( "Italic", BindingFlags.SetProperty, null, font, new object[]{italic} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( range );
				ReleaseComObject( font );
			}
		}

		/// <summary>
		/// 指定したセルのフォント名を変更
		/// </summary>
		/// <param name="rangeString"></param>
		/// <param name="name"></param>
		/// <returns></returns>
		public bool RangeFontName( string rangeString, string name )
		{
			object range = null;
			object font = null;

			try
			{
				range = typeWorkSheet.InvokeMember( "Range", BindingFlags.GetProperty, null, workSheet, new object[]{rangeString} );
				Type typeRange = Type.GetTypeFromHandle( Type.GetTypeHandle( range ) );
				font = typeRange.InvokeMember( "Font", BindingFlags.GetProperty, null, range, null );
				Type typeFont = Type.GetTypeFromHandle( Type.GetTypeHandle( font ) );
				typeFont.InvokeMember( "Name", BindingFlags.SetProperty, null, font, new object[]{name} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( range );
				ReleaseComObject( font );
			}
		}

		/// <summary>
		/// 指定したセルのフォントサイズを変更
		/// </summary>
		/// <param name="rangeString"></param>
		/// <param name="size"></param>
		/// <returns></returns>
		public bool RangeFontSize( string rangeString, int size )
		{
			object range = null;
			object font = null;

			try
			{
				range = typeWorkSheet.InvokeMember( "Range", BindingFlags.GetProperty, null, workSheet, new object[]{rangeString} );
				Type typeRange = Type.GetTypeFromHandle( Type.GetTypeHandle( range ) );
				font = typeRange.InvokeMember( "Font", BindingFlags.GetProperty, null, range, null );
				Type typeFont = Type.GetTypeFromHandle( Type.GetTypeHandle( font ) );
				typeFont.InvokeMember( "Size", BindingFlags.SetProperty, null, font, new object[]{size} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( range );
				ReleaseComObject( font );
			}
		}

		/// <summary>
		/// 指定したセルの下線の種類を変更
		/// </summary>
		/// <param name="rangeString"></param>
		/// <param name="underlineStyle"></param>
		/// <returns></returns>
		public bool RangeFontUnderline( string rangeString, XlUnderlineStyle underlineStyle )
		{
			object range = null;
			object font = null;

			try
			{
				range = typeWorkSheet.InvokeMember( "Range", BindingFlags.GetProperty, null, workSheet, new object[]{rangeString} );
				Type typeRange = Type.GetTypeFromHandle( Type.GetTypeHandle( range ) );
				font = typeRange.InvokeMember( "Font", BindingFlags.GetProperty, null, range, null );
				Type typeFont = Type.GetTypeFromHandle( Type.GetTypeHandle( font ) );
				typeFont.InvokeMember( "Underline", BindingFlags.SetProperty, null, font, new object[]{underlineStyle} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( range );
				ReleaseComObject( font );
			}
		}

		/// <summary>
		/// 指定したセルの数式を変更
		/// </summary>
		/// <param name="rangeString"></param>
		/// <param name="formula"></param>
		/// <returns></returns>
		public bool RangeFormula( string rangeString, string formula )
		{
			object range = null;

			try
			{
				range = typeWorkSheet.InvokeMember( "Range", BindingFlags.GetProperty, null, workSheet, new object[]{rangeString} );
				Type typeRange = Type.GetTypeFromHandle( Type.GetTypeHandle( range ) );
				// Formula is written to every cell of the range, and relative references in it
				// shift for each cell as they do when Excel fills a range.
				typeRange.InvokeMember( "Formula", BindingFlags.SetProperty, null, range, new object[]{formula} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( range );
			}
		}

		/// <summary>
		/// 指定したセルの行列式を変更
		/// </summary>
		/// <param name="rangeString"></param>
		/// <param name="formulaR1C1"></param>
		/// <returns></returns>
		public bool RangeFormulaR1C1( string rangeString, string formulaR1C1 )
		{
			object range = null;

			try
			{
				range = typeWorkSheet.InvokeMember( "Range", BindingFlags.GetProperty, null, workSheet, new object[]{rangeString} );
				Type typeRange = Type.GetTypeFromHandle( Type.GetTypeHandle( range ) );
				typeRange.InvokeMember( "FormulaR1C1", BindingFlags.SetProperty, null, range, new object[]{formulaR1C1} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( range );
			}
		}

		/// <summary>
		/// 指定したセルの水平方向の配置を変更
		/// </summary>
		/// <param name="rangeString"></param>
		/// <param name="hAlign"></param>
		/// <returns></returns>
		public bool RangeHorizontalAlignment( string rangeString, XlHAlign hAlign )
		{
			object range = null;

			try
			{
				range = typeWorkSheet.InvokeMember( "Range", BindingFlags.GetProperty, null, workSheet, new object[]{rangeString} );
				Type typeRange = Type.GetTypeFromHandle( Type.GetTypeHandle( range ) );
				typeRange.InvokeMember( "HorizontalAlignment", BindingFlags.SetProperty, null, range, new object[]{hAlign} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( range );
			}
		}

		/// <summary>
		/// 指定したセルの色を変更
		/// </summary>
		/// <param name="rangeString"></param>
		/// <param name="color"></param>
		/// <returns></returns>
		public bool RangeInteriorColor( string rangeString, System.Drawing.Color color )
		{
			object range = null;
			object interior = null;

			try
			{
				range = typeWorkSheet.InvokeMember( "Range", BindingFlags.GetProperty, null, workSheet, new object[]{rangeString} );
				Type typeRange = Type.GetTypeFromHandle( Type.GetTypeHandle( range ) );
				interior = typeRange.InvokeMember( "Interior", BindingFlags.GetProperty, null, range, null );
				Type typeInterior = Type.GetTypeFromHandle( Type.GetTypeHandle( interior ) );
				typeInterior.InvokeMember( "Color", BindingFlags.SetProperty, null, interior, new object[]{ColorTranslator.ToWin32( color )} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( range );
				ReleaseComObject( interior );
			}
		}

		/// <summary>
		/// 指定したセルをセル結合
		/// </summary>
		/// <param name="rangeString"></param>
		/// <returns></returns>
		public bool RangeMerge( string rangeString )
		{
			object range = null;

			try
			{
				range = typeWorkSheet.InvokeMember( "Range", BindingFlags.GetProperty, null, workSheet, new object[]{rangeString} );
				Type typeRange = Type.GetTypeFromHandle( Type.GetTypeHandle( range ) );
				// Merge joins the addressed cells into one, keeping the top-left value;
				// DisplayAlerts was turned off when the workbook was opened, so Excel does not
				// stop to warn about values lost.
				typeRange.InvokeMember( "Merge", BindingFlags.InvokeMethod, null, range, null );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( range );
			}
		}

		/// <summary>
		/// 指定したセル結合情報を変更
		/// </summary>
		/// <param name="rangeString"></param>
		/// <param name="mergeCells"></param>
		/// <returns></returns>
		public bool RangeMergeCells( string rangeString, bool mergeCells )
		{
			object range = null;

			try
			{
				range = typeWorkSheet.InvokeMember( "Range", BindingFlags.GetProperty, null, workSheet, new object[]{rangeString} );
				Type typeRange = Type.GetTypeFromHandle( Type.GetTypeHandle( range ) );
				// MergeCells true merges the range as RangeMerge does; false unmerges it.
				typeRange.InvokeMember( "MergeCells", BindingFlags.SetProperty, null, range, new object[]{mergeCells} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( range );
			}
		}

		/// <summary>
		/// 指定したセルの表示形式を変更
		/// </summary>
		/// <param name="rangeString"></param>
		/// <param name="numberFormatLocal"></param>
		/// <returns></returns>
		public bool RangeNumberFormatLocal( string rangeString, string numberFormatLocal )
		{
			object range = null;

			try
			{
				range = typeWorkSheet.InvokeMember( "Range", BindingFlags.GetProperty, null, workSheet, new object[]{rangeString} );
				Type typeRange = Type.GetTypeFromHandle( Type.GetTypeHandle( range ) );
				typeRange.InvokeMember( "NumberFormatLocal", BindingFlags.SetProperty, null, range, new object[]{numberFormatLocal} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( range );
			}
		}

		/// <summary>
		/// 指定したセルの値を変更
		/// </summary>
		/// <param name="rangeString"></param>
		/// <param name="value"></param>
		/// <returns></returns>
		public bool RangeValue( string rangeString, object value )
		{
			object range = null;

			try
			{
				range = typeWorkSheet.InvokeMember( "Range", BindingFlags.GetProperty, null, workSheet, new object[]{rangeString} );
				Type typeRange = Type.GetTypeFromHandle( Type.GetTypeHandle( range ) );
				// Value may be one value written to every cell, or a two-dimensional array
				// matching the range's shape.
				typeRange.InvokeMember( "Value", BindingFlags.SetProperty, null, range, new object[]{value} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( range );
			}
		}

		/// <summary>
		/// 指定したセルの垂直方向の配置を変更
		/// </summary>
		/// <param name="rangeString"></param>
		/// <param name="vAlign"></param>
		/// <returns></returns>
		public bool RangeVerticalAlignment( string rangeString, XlVAlign vAlign )
		{
			object range = null;

			try
			{
				range = typeWorkSheet.InvokeMember( "Range", BindingFlags.GetProperty, null, workSheet, new object[]{rangeString} );
				Type typeRange = Type.GetTypeFromHandle( Type.GetTypeHandle( range ) );
				typeRange.InvokeMember( "VerticalAlignment", BindingFlags.SetProperty, null, range, new object[]{vAlign} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( range );
			}
		}

		/// <summary>
		/// 指定したセルの折り返し表示を変更
		/// </summary>
		/// <param name="rangeString"></param>
		/// <param name="wrapText"></param>
		/// <returns></returns>
		public bool RangeWrapText( string rangeString, bool wrapText )
		{
			object range = null;

			try
			{
				range = typeWorkSheet.InvokeMember( "Range", BindingFlags.GetProperty, null, workSheet, new object[]{rangeString} );
				Type typeRange = Type.GetTypeFromHandle( Type.GetTypeHandle( range ) );
				typeRange.InvokeMember( "WrapText", BindingFlags.SetProperty, null, range, new object[]{wrapText} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( range );
			}
		}
		#endregion Range

		#region HPageBreaks

		/// <summary>
		/// 指定したセルに改ページを作成します
		/// </summary>
		/// <param name="rangeString"></param>
		/// <returns></returns>
		public bool HPageBreaksAdd( string rangeString )
		{
			object range = null;
			object hPageBreaks = null;

			try
			{
				// The range is looked up first and passed to HPageBreaks.Add, which puts a manual
				// page break above its top row.
				range = typeWorkSheet.InvokeMember("Range", BindingFlags.GetProperty, null, workSheet, new object[]{rangeString});
				hPageBreaks = typeWorkSheet.InvokeMember( "HPageBreaks", BindingFlags.GetProperty, null, workSheet, null );
				Type typeHPageBreaks = Type.GetTypeFromHandle( Type.GetTypeHandle( hPageBreaks ) );
				typeHPageBreaks.InvokeMember( "Add", BindingFlags.InvokeMethod, null, hPageBreaks, new object[]{range} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( hPageBreaks );
				ReleaseComObject( range );
			}
		}
		#endregion HPageBreaks

		#region Sheets

		/// <summary>
		/// 新しいワークシートを追加
		/// </summary>
		/// <returns></returns>
		public bool SheetAdd()
		{
			try
			{
				// Sheets.Add is called with the named argument After set to the current sheet, so
				// the new sheet lands right after it and becomes the current worksheet.
				Type typeSheets = Type.GetTypeFromHandle( Type.GetTypeHandle( sheets ) );
				workSheet = typeSheets.InvokeMember( "Add", BindingFlags.InvokeMethod, null, sheets, new object[]{workSheet}, null, null, new string[]{"After"} );
				// The new sheet starts with Excel's own defaults, so the stored page and cell
				// settings are applied to it here.
				SetPageSetup();
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
		}

		/// <summary>
		/// 新しいワークシートを追加
		/// </summary>
		/// <param name="name"></param>
		/// <returns></returns>
		public bool SheetAdd( string name )
		{
			try
			{
				// SheetSetName acts on whatever sheet is current after SheetAdd, which is the new
				// sheet when the add succeeds.
				SheetAdd();
				SheetSetName( name );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
		}

		/// <summary>
		/// 選択したワークシートをコピー
		/// </summary>
		/// <returns></returns>
		public bool SheetCopy()
		{
			object lastSheet = null;

			try
			{
				Type typeSheets = Type.GetTypeFromHandle( Type.GetTypeHandle( sheets ) );
				// The copy is placed after the last sheet, so it ends up at index count + 1; with
				// 2 sheets it becomes sheet 3 and then the current worksheet.
				int count = ( int )typeSheets.InvokeMember( "Count", BindingFlags.GetProperty, null, sheets, null );
				lastSheet = typeSheets.InvokeMember( "Item", BindingFlags.GetProperty, null, sheets, new object[]{count} );
				// Copy takes After by name; no SetPageSetup call follows, because the copy carries
				// the page setup and formats of its source.
				typeWorkSheet.InvokeMember( "Copy", BindingFlags.InvokeMethod, null, workSheet, new object[]{lastSheet}, null, null, new string[]{"After"} );
				workSheet = typeSheets.InvokeMember( "Item", BindingFlags.GetProperty, null, sheets, new object[]{count + 1} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( lastSheet );
			}
		}

		/// <summary>
		/// 選択したワークシートをコピー
		/// </summary>
		/// <returns></returns>
		public bool SheetCopy( string name )
		{
			try
			{
				SheetCopy();
				// As in SheetAdd(string), the rename applies to whatever sheet is current after
				// the copy.
				SheetSetName( name );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
		}

		/// <summary>
		/// 選択したワークシートの名前を変更
		/// </summary>
		/// <param name="name"></param>
		/// <returns></returns>
		public bool SheetSetName( string name )
		{
			try
			{
				// Renames only the current worksheet; a name Excel refuses raises an error that
				// ends in a message and false.
				typeWorkSheet.InvokeMember( "Name", BindingFlags.SetProperty, null, workSheet, new object[]{name} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
		}
		#endregion Sheets

		#region 共通メソッド

		/// <summary>
		/// 列番号からアルファベットを取得
		/// </summary>
		/// <param name="columnIndex"></param>
		/// <returns></returns>
		public string ToAlphabet( int columnIndex )
		{
			string alphabet = "";
			try
			{
				// Column numbers below 1 give an empty string.
				if( columnIndex > 0 )
				{
					// Works like base 26 with digits 1 to 26 instead of 0 to 25, so a remainder of
					// 0 stands for Z.
					int column = columnIndex % 26;
					if( column == 0 )
					{
						column = 26;
					}
					// Adding 64 maps 1 to 'A' and 26 to 'Z'.
					alphabet = ( ( char )( column + 64 ) ).ToString();
					// When column equals columnIndex (1 to 26), the single letter is the whole
					// result.
					if( column != columnIndex )
					{
						// The rest of the number is divided by 26 and turned recursively into the
						// leading letters; 28 gives 2 ('B') then 1 ('A'), so "AB", and 52 gives 26
						// ('Z') then 1, so "AZ".
						alphabet = ToAlphabet( ( columnIndex - column ) / 26 ) + alphabet;
					}
				}
				return alphabet;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return "";
			}
		}

		/// <summary>
		/// Shapesコレクションオブジェクトは
		/// すべて<U>種類</U>のオートシェープです。
		/// Pictures
		/// </summary>
		/// <param name="fileName"></param>
		/// <param name="name"></param>
		/// <param name="args"></param>
		/// <returns></returns>
		private bool PicturesInsert( string fileName, string name, object[] args )
		{
			object range = null;
			object pictures = null;
			object picture = null;

			try
			{
				// rangeを取得
				range = typeWorkSheet.InvokeMember( name, BindingFlags.GetProperty, null, workSheet, args );
				Type typeRange = Type.GetTypeFromHandle( Type.GetTypeHandle( range ) );
				
				// pictureオブジェクトを作成
				pictures = typeWorkSheet.InvokeMember( "Pictures", BindingFlags.GetProperty, null, workSheet, null );
				Type typePictures = Type.GetTypeFromHandle( Type.GetTypeHandle( pictures ) );
				// Pictures.Insert loads the file at its own size; it is moved and resized below.
				picture = typePictures.InvokeMember( "Insert", BindingFlags.InvokeMethod, null, pictures, new object[]{fileName} );
				Type typePicture = Type.GetTypeFromHandle( Type.GetTypeHandle( picture ) );

				// 貼り付け先セルのサイズと位置
				double pictureWidth = ( double )typeRange.InvokeMember( "Width", BindingFlags.GetProperty, null, range, null );
				double pictureHeight = ( double )typeRange.InvokeMember( "Height", BindingFlags.GetProperty, null, range, null );
				double pictureTop = ( double )typeRange.InvokeMember( "Top", BindingFlags.GetProperty, null, range, null );
				double pictureLeft = ( double )typeRange.InvokeMember( "Left", BindingFlags.GetProperty, null, range, null );

				double width = ( double )typePicture.InvokeMember( "Width", BindingFlags.GetProperty, null, picture, null );
				double height = ( double )typePicture.InvokeMember( "Height", BindingFlags.GetProperty, null, picture, null );

				// 比率から画像のサイズを変更
				if( height != 0 )
				{
					width = pictureHeight / height * width;
					height = pictureHeight;
				}
				if( ( width > pictureWidth ) && ( width != 0 ) )
				{
					height = pictureWidth / width * height;
					width = pictureWidth;
				}

				// 画像をセルの左上に配置
				typePicture.InvokeMember( "Top", BindingFlags.SetProperty, null, picture, new object[]{pictureTop} );
				typePicture.InvokeMember( "Left", BindingFlags.SetProperty, null, picture, new object[]{pictureLeft} );

				// 画像のサイズを変更
				typePicture.InvokeMember( "Width", BindingFlags.SetProperty, null, picture, new object[]{width} );
				typePicture.InvokeMember( "Height", BindingFlags.SetProperty, null, picture, new object[]{height} );
				return true;
			}
			catch( Exception ex )
			{
				CatchException( ex );
				return false;
			}
			finally
			{
				ReleaseComObject( range );
				ReleaseComObject( pictures );
				ReleaseComObject( picture );
			}
		}

		/// <summary>
		/// 例外処理を行います
		/// </summary>
		/// <param name="exception"></param>
		private void CatchException( Exception exception )
		{
			try
			{
				// The inner message is appended when present because InvokeMember wraps an error
				// raised by the called member in a TargetInvocationException whose own message is
				// generic.
				if( exception.InnerException != null )
				{
					MessageBox.Show( exception.Message + "\r\n" + exception.InnerException.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand );
				}
				else
				{
					MessageBox.Show( exception.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand );
				}
			}
			catch( Exception ex )
			{
				// If building or showing the first message fails, that failure's own message is
				// shown instead.
				MessageBox.Show( ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand );
			}
		} 
		#endregion 共通メソッド
	}
}
