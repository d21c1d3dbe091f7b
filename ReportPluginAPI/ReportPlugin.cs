using System.Collections.Generic;

namespace ReportPluginAPI
{
	/// <summary>
	/// 報表功能的接口
	/// </summary>
	public interface IReportPlugin
	{
		/// <summary>
		/// 必須的初始化函式
		/// </summary>
		void Init(Languages language);
		/// <summary>
		/// 報表功能的設定
		/// </summary>
		ReportConfig GetReportConfig();
		/// <summary>
		/// 把資料內容寫入PDF
		/// </summary>
		ReportResult WriteContentToPDF(string Title, List<DataRow> dataRows, List<Template> templates, string Path);
		/// <summary>
		/// 把資料內容寫入Excel物件(外部呼叫後再存檔)
		/// </summary>
		ReportResult WriteContentToExcel(ref NPOI.HSSF.UserModel.HSSFWorkbook excel, List<DataRow> dataRows, List<Template> templates);
		

	}

	/// <summary>
	/// 支援的語系選項
	/// </summary>
	public enum Languages
	{
		/// <summary>
		/// Passed to Init so each add-on can choose its output language.
		/// </summary>
		ChineseTriditional,
		ChineseSimplified,
		English,
	}
}
