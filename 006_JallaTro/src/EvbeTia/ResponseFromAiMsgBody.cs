/*
 * Carries four strings together, named for a SQL query, remarks on it, a suggested query name and
 * an HTML response, through plain get/set properties that check nothing.
 */
namespace EvbeTia
{
	public class ResponseFromAiMsgBody
	{
		/// <summary>
		/// Each backing field stays null until its property is set, so readers must allow for null.
		/// </summary>
		private string sqlQueryFromAi;
		private string commentsAboutTheQueryFromAi;
		private string suggestedQueryNameFromAi;
		private string htmlResponseFromAi;

		public string SqlQueryFromAi { get => sqlQueryFromAi; set => sqlQueryFromAi = value; }
		public string CommentsAboutTheQueryFromAi { get => commentsAboutTheQueryFromAi; set => commentsAboutTheQueryFromAi = value; }
		public string SuggestedQueryNameFromAi { get => suggestedQueryNameFromAi; set => suggestedQueryNameFromAi = value; }
		public string HtmlResponseFromAi { get => htmlResponseFromAi; set => htmlResponseFromAi = value; }
	}
}
