/*
 * Exports a project as a single HTML ebook file, by default in the project's Export folder.
 * ExportToEbook picks the output name and chapter range, optionally through dialogs. It builds the
 * whole document in one StringBuilder from the resource head and CSS, the chapter titles, and each
 * used scene's RTF converted to HTML. The result is written in one call. The folder and the file
 * are opened only when the user was asked for the filename.
 */
using System;
using System.Text;
using System.Windows.Forms;
using SJVars;
using Microsoft.VisualBasic;

namespace yWriter5 {
	internal static class modExportToEbook { 
		/// <summary>
		/// Shared by every export call, it turns each scene's RTF into body HTML.
		/// </summary>
		static Spacejock.clsRTF RTFToText = new Spacejock.clsRTF (ref SJVars.clsShared.cLog);
		
		public static void ExportToEbook (yW5Lib.clsProject cProject, bool AskForOutputFile, bool AskWhichChapters) {
			// With no chapters there is nothing to export, so no file is written.
			if (cProject.ChapterCount == 0) {
				return;
			}
			yW5Lib.clsChapter cChapter;
			Collection SceneList;
			string Filename;
			int FirstIndex;
			int LastIndex;
			yW5Lib.clsScene cScene;
			string SectionBreak = @"<p class=""centered""><span class=""centered"">*</span></p>";

			SceneList = new Collection();
			Filename = System.IO.Path.Combine(System.IO.Path.Combine(cProject.ProjectPath(), "Export"), clsShared.cFile.FileOnly(clsShared.cFile.FileWithoutExt(cProject.FileWithPath)) + ".html");
			
			if (AskForOutputFile) {
				// The last argument is the negation of the OverwriteExport setting, which defaults
				// to false, so true is passed unless that setting is on.
				Filename = clsShared.cFileSel.GetOutputFilename("Enter a filename", System.IO.Path.Combine(cProject.ProjectPath(), "Export"), clsShared.cFile.FileOnly(clsShared.cFile.FileWithoutExt(cProject.FileWithPath)) + ".html", "*.HTML", !(bool) clsShared.cSettings.sGet("OverwriteExport", false));
			}

			// An empty name skips the whole export.
			if (Filename != "") {
				string o;
				StringBuilder strBuild;
				frmPickChapters cForm;

				if (!AskWhichChapters) {
					// Chapter indices are 1-based, so the full range runs from 1 to ChapterCount.
					FirstIndex = 1;
					LastIndex = cProject.ChapterCount;
				} else {
					cForm = new frmPickChapters(ref cProject);
					cForm.HidePrinterSelect();
					cForm.HideTagFilter();
					cForm.HideVPFilter();
					cForm.ShowDialog();
					if ((bool)cForm.Cancelled) {
						return;
					}
					FirstIndex = (int)cForm.FirstFile;
					LastIndex = (int)cForm.LastFile;
				}

				// Write HTML
				clsShared.cSubs.BusyMouse();

				strBuild = new StringBuilder();
				strBuild.AppendLine(yWriter5.My.Resources.Resources.HtmlHead.ToString());
				strBuild.AppendLine("<TITLE>" + clsShared.cHtml.TextToHtmlConst(cProject.Title) + " by " + clsShared.cHtml.TextToHtmlConst(cProject.AuthorName) + "</TITLE>");
				strBuild.AppendLine(yWriter5.My.Resources.Resources.CSSEbook.ToString());
				strBuild.AppendLine("</HEAD>");
				strBuild.AppendLine("<BODY>");
				
				// Ebook export...
				for (int i = FirstIndex; i <= LastIndex; i++) {
					cChapter = cProject.Chapters.ChapterByIndex(i);
					// Only used chapters of the Normal type are written; any other chapter is
					// skipped along with all its scenes.
					if (!(cChapter.Unused) && cChapter.Type == yW5Lib.ChapterTypes.Normal) {
						o = clsShared.cFile.FileWithoutExt(Filename) + "_" + Strings.Format(i, "000") + ".html";
						SceneList.Add(o);
						if (cChapter.Title.StartsWith("@")) {
							// if chapter title starts with "@", omit it
							strBuild.AppendLine("<p class=\"chapter\">&nbsp;</p>");
						} else {
							strBuild.AppendLine("<p class=\"chapter\">" + clsShared.cHtml.TextToHtmlConst(cChapter.Title) + "</p>");
						}
						for (int j = 1; j <= cChapter.SceneCount; j++) {
							cScene = cProject.get_SceneByChID(cChapter.ID, j);
							if (!(cScene.Unused)) {
								o = RTFToText.RtfToHTML(cScene.TextRTF, true);
								// The markers are matched in escaped form because the text is
								// already HTML at this point.
								clsShared.cHtml.StripBetweenTags(ref o, "&lt;TEX ", @" /TEX&gt;");
								clsShared.cText.RemoveCRLFFromEnd(ref o);
								o = o.Trim();
								strBuild.AppendLine(o);
								// The test uses scene position, so a chapter of 3 scenes gets
								// breaks after scenes 1 and 2.
								if (j < cChapter.SceneCount) {
									// Don't add section break after last scene
									strBuild.AppendLine(SectionBreak);
									strBuild.AppendLine("");
								}
							}
						}
					}
				}
				strBuild.AppendLine("</BODY>");
				strBuild.AppendLine("</HTML>");
				clsShared.cFile.WriteAsciiForced(Filename, strBuild.ToString());

				clsShared.cSubs.NormalMouse();

				// Launch in browser
				if (AskForOutputFile) {
					// Open in file manager
					clsShared.cFile.RunFile(clsShared.cFile.PathOnly(Filename));

					// Open in browser
					clsShared.cFile.RunFile(Filename);
				}
			}
		}
		
	}
}
