/*
 * Renders a browsable photo gallery as a web control. OnDataBinding maps ImagePath to a physical
 * folder and a URL prefix, then lists that folder's subfolders and photos. While listing, it
 * writes a tn_-prefixed JPEG thumbnail beside each photo that lacks one, or beside every photo
 * when recreation is forced. CreateChildControls builds one of two views from these lists: a paged
 * thumbnail grid with a folder list, or a single photo with back, previous and next controls.
 * Postback handlers change CurrentPath, CurrentUrl, DisplayMode, PhotoFileName or the page number,
 * and each change forces the control tree to be rebuilt before Render. Folder drill-down is held
 * in three stacks that move together; these stacks, the image and folder lists and the fourteen
 * styles all travel in view state.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Drawing;
using System.Drawing.Imaging;
using System.ComponentModel;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace PelneVex.Web.UI.WebControls {
	/// <summary>
	/// Implementing INamingContainer prefixes the fixed child IDs such as lnkBack and imgPhoto with
	/// this control's own ID, so two galleries on one page do not clash and postback events reach
	/// the right instance.
	/// </summary>
	[
	Designer(typeof(PelneVex.Web.UI.Design.GalleryBuilderDesigner)),
	ToolboxData("<{0}:GalleryBuilder runat=server></{0}:GalleryBuilder>"),
	DefaultProperty("Text")
	]
	public class GalleryBuilder : WebControl, INamingContainer {
		/// <summary>
		/// Child controls are recreated on every pass through CreateChildControls, so these fields
		/// only point at the controls of the latest build. Only the link set or the image set is
		/// assigned, depending on the navigation mode.
		/// </summary>
		private LinkButton lnkHeading;
		private LinkButton lnkBack;
		private LinkButton lnkPrevious;
		private LinkButton lnkNext;
		private LinkButton lnkPreviousPage;
		private LinkButton lnkNextPage;
		/// <summary>
		/// Assigned only in SinglePhoto mode, and only when a usable photo name is set or there is
		/// no HttpContext.
		/// </summary>
		private System.Web.UI.WebControls.Image imgPhoto;
		/// <summary>
		/// The image buttons are the alternative to the link buttons above. They are used when the
		/// matching NavigationDisplay property selects images rather than links.
		/// </summary>
		private ImageButton imgBack;
		private ImageButton imgPrevious;
		private ImageButton imgNext;
		private ImageButton imgPreviousPage;
		private ImageButton imgNextPage;
		/// <summary>
		/// Assigned in RenderFolders only when DisplayFolderImage is true. It is read later in the
		/// same call, and only under that same condition.
		/// </summary>
		private ImageButton imgUpFolder;
		/// <summary>
		/// These style objects are created once and never replaced. The public style properties
		/// hand out these same instances, and CreateChildControls copies them onto each new child
		/// with ApplyStyle. Each style owns a fixed slot in the view-state array, so SaveViewState,
		/// LoadViewState and TrackViewState must all stay in step when a style is added.
		/// </summary>
		protected Style _HeadingStyle = new Style();
		protected Style _ReturnLinkStyle = new Style();
		protected Style _NextLinkStyle = new Style();
		protected Style _PreviousLinkStyle = new Style();
		protected Style _NextPageLinkStyle = new Style();
		protected Style _PreviousPageLinkStyle = new Style();
		protected Style _ThumbnailStyle = new Style();
		protected Style _PhotoStyle = new Style();
		protected Style _FolderNameStyle = new Style();
		protected Style _UpFolderLinkStyle = new Style();
		protected Style _FolderNameHeadingStyle = new Style();
		protected Style _FilenameCaptionStyle = new Style();
		protected Style _FolderPanelStyle = new Style();
		protected Style _ThumbnailPanelStyle = new Style();
		/// <summary>
		/// Recomputed on each SinglePhoto build from o_ImageList. An empty string means the shown
		/// photo has no neighbour on that side, and the matching control is then left out.
		/// </summary>
		private string s_PrevFile = string.Empty;
		private string s_NextFile = string.Empty;
		/// <summary>
		/// Holds one ImageFile per photo of the current folder, in the order DirectoryInfo.GetFiles
		/// returned them. That order decides both thumbnail paging and which photo counts as
		/// previous or next.
		/// </summary>
		protected ArrayList o_ImageList = new ArrayList();
		/// <summary>
		/// Keyed by folder name, so RenderFolders lists folders in the sorted order of their keys.
		/// Only the keys are read when rendering. Real runs store the name as the value, while
		/// placeholder data stores an image list.
		/// </summary>
		protected SortedList o_FolderList = new SortedList();
		/// <summary>
		/// The three stacks are pushed together in lnkFolder_Command, popped together in
		/// NavigateUpOneFolder and cleared together in lnkHeading_Click, so they always have the
		/// same depth. An empty o_PathStack means the top-level folder is shown, and several
		/// display rules test exactly that.
		/// </summary>
		protected Stack o_PathStack = new Stack();
		/// <summary>
		/// Holds the URL of each parent folder, matching the physical paths in o_PathStack entry
		/// for entry.
		/// </summary>
		protected Stack o_UrlStack = new Stack();
		/// <summary>
		/// Holds the name of each folder entered. Its top entry is the current folder's name, which
		/// the heading shows.
		/// </summary>
		protected Stack o_FolderStack = new Stack();
		protected ArrayList o_PhotoList;


		public GalleryBuilder() {
			// The width is set in the constructor, before markup attributes are applied, so a
			// Width given in the page markup replaces this 350 pixel default.
			this.Width = Unit.Pixel(350);
		}

		/// <summary>
		/// Holds the physical folder now shown. It is kept in view state so drill-down survives
		/// postbacks. It stays empty until data binding or a heading click sets it from ImagePath.
		/// Folder navigation then extends it with a directory separator and a folder name, or
		/// restores it from o_PathStack.
		/// </summary>
		protected string CurrentPath {
			get {
				if (this.ViewState["CurrentPath"] == null) {
					return "";
				}
				else {
					return (string)this.ViewState["CurrentPath"];
				}
			}
			set {
				this.ViewState["CurrentPath"] = value;
			}
		}

		/// <summary>
		/// Holds the URL counterpart of CurrentPath. Image and thumbnail URLs are built by
		/// appending "/" and a file name to it, so it must stay in step with CurrentPath during
		/// folder navigation.
		/// </summary>
		protected string CurrentUrl {
			get {
				if (this.ViewState["CurrentUrl"] == null) {
					return "";
				}
				else {
					return (string)this.ViewState["CurrentUrl"];
				}
			}
			set {
				this.ViewState["CurrentUrl"] = value;
			}
		}

		#region "Events"
		/// <summary>
		/// Raised by imgThumbnail_Command with the photo's file name. Setting Cancel keeps the
		/// gallery in thumbnail view instead of switching to that photo.
		/// </summary>
		[
		Category("Action"),
		Description("Fires when a thumbnail is clicked.")
		]
		public event ThumbnailClickEventHandler ThumbnailClick;

		/// <summary>
		/// Raised in RenderThumbnails for each listed image, before its page is worked out.
		/// Cancelled images are not counted, so later thumbnails move forward to fill their place.
		/// </summary>
		[
		Category("Action"),
		Description("Fires each time a thumbnail renders.  The event arguments allow the rendering of a specific thumbnail to be cancelled.")
		]
		public event ThumbnailRenderEventHandler ThumbnailRender;

		/// <summary>
		/// Raised in RenderFolders for each folder key. A cancelled folder gets no link and does
		/// not take up a column slot.
		/// </summary>
		[
		Category("Action"),
		Description("Fires each time a folder is about to display in Gallery List mode.  The event arguments allow the rendering of a folder name to be cancelled.")
		]
		public event FolderRenderEventHandler FolderRender;

		/// <summary>
		/// Raised by lnkFolder_Command before the stacks are pushed. Cancelling leaves the current
		/// folder, paths and page unchanged.
		/// </summary>
		[
		Category("Action"),
		Description("Fires when a folder is clicked.")
		]
		public event FolderClickEventHandler FolderClick;

		/// <summary>
		/// Raised by lnkHeading_Click. Unless it is cancelled, the gallery returns to the ImagePath
		/// root in thumbnail view.
		/// </summary>
		[
		Category("Action"),
		Description("Fires when the heading is clicked.  Also allows cancelling of heading navigation.")
		]
		public event System.ComponentModel.CancelEventHandler HeadingClick;

		/// <summary>
		/// Raised by both the up-folder link and the up-folder image button before
		/// NavigateUpOneFolder runs.
		/// </summary>
		[
		Category("Action"),
		Description("Fires when the up-folder link is clicked.  Also allows cancelling of navigation.")
		]
		public event System.ComponentModel.CancelEventHandler UpFolderClick;
		#endregion

		/// <summary>
		/// Builds the whole output as one outer single-column table: a heading row, then a content
		/// row whose contents depend on DisplayMode. HTML is emitted as LiteralControl fragments
		/// placed between the server controls. A tag opened in one fragment is often closed in a
		/// later one, so the order of the Add calls is the structure of the markup.
		/// </summary>
		protected override void CreateChildControls() {
			// The handlers and the property setters clear ChildControlsCreated, so this method can
			// run more than once in a request. Clearing first prevents a second copy of every
			// child, with duplicate IDs.
			this.Controls.Clear();

			this.lnkHeading = new LinkButton();
			this.lnkHeading.ID = "lnkHeading";
			this.lnkHeading.Text = this.HeadingCaption;
			this.lnkHeading.Visible = this.DisplayHeadingOverThumbnails;
			this.lnkHeading.Width = Unit.Percentage(100);
			this.lnkHeading.CausesValidation = false;
			this.lnkHeading.ApplyStyle(this._HeadingStyle);
			// The handler is attached every time the heading is rebuilt. This lets a postback from
			// the heading be raised against the rebuilt control that has the same ID.
			this.lnkHeading.Click += new EventHandler(lnkHeading_Click);

			this.Controls.Add(new LiteralControl("<table cellpadding='0' cellspacing='0' border='0' width='100%'><tr><td valign='middle' align='" + this.HeadingAlign.ToString() + "' width='100%'>"));

			// && binds tighter than ||. The heading block therefore appears in thumbnail mode when
			// DisplayHeadingOverThumbnails is set, or in photo mode when DisplayHeadingOverPhoto
			// is set.
			if (this.DisplayMode == GalleryDisplayMode.ThumbnailReview && this.DisplayHeadingOverThumbnails || this.DisplayMode == GalleryDisplayMode.SinglePhoto && this.DisplayHeadingOverPhoto) {
				Label lblFolderName = new Label();
				string fName = string.Empty;

				// At the top level the folder stacks are empty, so fName stays empty and no folder
				// name is shown. After entering folder trips from URL ~/photos, the full form
				// reads ~/photos/trips and the short form reads trips. The URL stack holds the
				// parent's URL, so the folder name is appended to it.
				if (Context == null)
					fName = "Current Folder" + (this.DisplayFullFolderUrl ? " Path" : "");
				else if (o_FolderStack.Count > 0 && o_UrlStack.Count > 0)
					fName = (this.DisplayFullFolderUrl ? (string)o_UrlStack.Peek() + "/" + (string)o_FolderStack.Peek() : (string)o_FolderStack.Peek());

				// The heading style is only applied once the gallery is below the top level and
				// folder names are displayed at all.
				if (this.DisplayFolderName != FolderNameDisplay.NoDisplay && o_FolderStack.Count > 0)
					lblFolderName.ApplyStyle(this._FolderNameHeadingStyle);

				this.Controls.Add(lnkHeading);
				this.Controls.Add(new LiteralControl("<br/>"));

				// Only the BelowHeading placement adds anything in this method. An empty name, as
				// at the top level, also skips the label and its line break.
				if (this.DisplayFolderName == FolderNameDisplay.BelowHeading && fName != "") {
					lblFolderName.Text = fName;
					this.Controls.Add(lblFolderName);
					this.Controls.Add(new LiteralControl("<br/>"));
				}

				this.Controls.Add(new LiteralControl("<br/>"));
			}

			// Closes the heading cell and opens the cell that holds either the thumbnail view or
			// the single photo.
			this.Controls.Add(new LiteralControl("</td></tr><tr><td width='100%' valign='top'>"));

			// Any DisplayMode other than the two handled cases leaves the content cell empty.
			switch (this.DisplayMode) {
				case GalleryDisplayMode.ThumbnailReview:
					this.Controls.Add(new LiteralControl("<table cellpadding='0' cellspacing='0' border='0' width='100%'>"));

					// RENDER FOLDERS FIRST?
					if (this.FolderListPosition == FolderListPosition.Top || this.FolderListPosition == FolderListPosition.Bottom) {

						if (this.FolderListPosition == FolderListPosition.Top) {
							this.Controls.Add(new LiteralControl("<tr>"));
							this.Controls.Add(new LiteralControl("<td valign='top' align='" + this.FolderHorizontalAlign.ToString() + "' width='100%'>"));

							// ShowTopLevelOnly renders folders only while o_PathStack is empty,
							// that is, before any subfolder has been entered. The same test
							// appears in each of the four folder placements.
							if (this.FolderDisplay == FolderSection.Show || (this.FolderDisplay == FolderSection.ShowTopLevelOnly && o_PathStack.Count == 0))
								this.RenderFolders(this.Controls);

							this.Controls.Add(new LiteralControl("</td>"));
							this.Controls.Add(new LiteralControl("</tr>"));
						}

						// Render thumbnails
						this.Controls.Add(new LiteralControl("<tr>"));
						this.Controls.Add(new LiteralControl("<td valign='top' width='100%'>"));
						// HideTopLevelOnly shows thumbnails only after drilling into a subfolder,
						// or when there is no HttpContext. This keeps placeholder thumbnails
						// visible even at the top level.
						if (this.ThumbnailDisplay == ThumbnailSection.Show || (this.ThumbnailDisplay == ThumbnailSection.HideTopLevelOnly && (o_PathStack.Count > 0 || (this.Context == null))))
							this.RenderThumbnails(this.Controls);
						this.Controls.Add(new LiteralControl("</td>"));
						this.Controls.Add(new LiteralControl("</tr>"));


						if (this.FolderListPosition == FolderListPosition.Bottom) {
							this.Controls.Add(new LiteralControl("<tr>"));
							this.Controls.Add(new LiteralControl("<td valign='top' align='" + this.FolderHorizontalAlign.ToString() + "' width='100%'>"));

							if (this.FolderDisplay == FolderSection.Show || (this.FolderDisplay == FolderSection.ShowTopLevelOnly && o_PathStack.Count == 0))
								this.RenderFolders(this.Controls);

							this.Controls.Add(new LiteralControl("</td>"));
							this.Controls.Add(new LiteralControl("</tr>"));
						}
					}
					else {
						// THESE WILL BE SIDE-BY-SIDE
						this.Controls.Add(new LiteralControl("<tr>"));

						// With Left, the folder cell comes first. The spacer cell is only emitted
						// when the folders were actually rendered.
						if (this.FolderListPosition == FolderListPosition.Left) {
							this.Controls.Add(new LiteralControl("<td valign='top' align='" + this.FolderHorizontalAlign.ToString() + "' width='100%'>"));

							if (this.FolderDisplay == FolderSection.Show || (this.FolderDisplay == FolderSection.ShowTopLevelOnly && o_PathStack.Count == 0)) {
								this.RenderFolders(this.Controls);
								// This fragment closes the folder cell and opens a spacer cell.
								// The spacer cell's closing tag is the "</td>" added just after
								// this block.
								this.Controls.Add(new LiteralControl("</td><td>&nbsp;&nbsp;"));
							}

							this.Controls.Add(new LiteralControl("</td>"));
						}

						this.Controls.Add(new LiteralControl("<td valign='top' width='100%'>"));
						if (this.ThumbnailDisplay == ThumbnailSection.Show || (this.ThumbnailDisplay == ThumbnailSection.HideTopLevelOnly && (o_PathStack.Count > 0 || (this.Context == null))))
							this.RenderThumbnails(this.Controls);
						this.Controls.Add(new LiteralControl("</td>"));

						// With Right, the thumbnail cell stays open until the spacer is written. A
						// new aligned cell is then opened for the folders, and the "</td>" that
						// follows closes it.
						if (this.FolderListPosition == FolderListPosition.Right) {
							this.Controls.Add(new LiteralControl("<td valign='top' width='100%'>"));

							if (this.FolderDisplay == FolderSection.Show || (this.FolderDisplay == FolderSection.ShowTopLevelOnly && o_PathStack.Count == 0)) {
								this.Controls.Add(new LiteralControl("&nbsp;&nbsp;</td><td valign='top' align='" + this.FolderHorizontalAlign.ToString() + "'>"));

								this.RenderFolders(this.Controls);
							}

							this.Controls.Add(new LiteralControl("</td>"));
						}

						this.Controls.Add(new LiteralControl("</tr>"));
					}

					this.Controls.Add(new LiteralControl("</table>"));

					break;

				case GalleryDisplayMode.SinglePhoto:
					// IsPlainFileName keeps the name to a single segment, so CurrentPath, a separator
					// and the name stay inside the current folder. Without an HttpContext, as in the
					// designer, no file is opened and a fixed 100 x 75 size is used.
					if ((this.PhotoFileName != "" && IsPlainFileName(this.PhotoFileName)) || Context == null) {
						System.Drawing.Image bitmapSize = null;

						if (Context != null)
							bitmapSize = System.Drawing.Image.FromFile(this.CurrentPath + Path.DirectorySeparatorChar + this.PhotoFileName);

						int maxWidth, maxHeight;
						float imageAspect;
						// With PhotoMaxSizeAspect Width and PhotoMaxSize 500, a 2000 x 1500 photo
						// gets aspect 0.75 and shows at 500 x 375. With Height, a 1600 x 1200
						// photo gets aspect 1.333 and shows at 666 x 500, because the cast
						// truncates.
						if (Context == null) {
							maxWidth = 100;
							maxHeight = 75;
						}
						else if (this.PhotoMaxSizeAspect == MaxSizeAspect.Width) {
							imageAspect = (float)bitmapSize.Height / (float)bitmapSize.Width;
							maxWidth = this.PhotoMaxSize;
							maxHeight = (int)(maxWidth * imageAspect);
						}
						else {
							imageAspect = (float)bitmapSize.Width / (float)bitmapSize.Height;
							maxHeight = this.PhotoMaxSize;
							maxWidth = (int)(maxHeight * imageAspect);
						}
						// The photo was opened for its size only.
						if (bitmapSize != null)
							bitmapSize.Dispose();

						this.imgPhoto = new System.Web.UI.WebControls.Image();
						this.imgPhoto.ID = "imgPhoto";
						// The URL is built from CurrentUrl with "/", independent of the physical
						// path opened above. The two only point at the same file while CurrentPath
						// and CurrentUrl stay in step.
						this.imgPhoto.ImageUrl = this.CurrentUrl + "/" + this.PhotoFileName;
						this.imgPhoto.Width = Unit.Pixel(maxWidth);
						this.imgPhoto.Height = Unit.Pixel(maxHeight);
						this.imgPhoto.ApplyStyle(this._PhotoStyle);

						// Get Back-Previous-Next data
						bool isMatch = false;
						// Both neighbours are reset before the scan, so values from an earlier
						// build in the same request cannot leak into this one.
						s_PrevFile = string.Empty;
						s_NextFile = string.Empty;
						ImageFile iFile = new ImageFile();

						// Before the match, each name overwrites s_PrevFile, so it ends as the
						// entry just before the photo. The first entry after the match becomes
						// s_NextFile, and the loop stops there. For the list A, B, C with B shown,
						// the previous photo is A and the next is C. For A, the previous is empty.
						// If no entry matches, iFile keeps its default values and s_PrevFile ends
						// as the last entry.
						foreach (ImageFile i in this.o_ImageList) {
							if (i.PhotoFileName == this.PhotoFileName) {
								isMatch = true;
								iFile = i;
							}
							else if (!isMatch) {
								s_PrevFile = i.PhotoFileName;
							}
							else {
								s_NextFile = i.PhotoFileName;
								break;
							}
						}

						// Both flavours send their commands to NavigateLinks_Command. The back
						// control carries "back", and previous and next carry the neighbouring
						// file name as CommandName, which is empty when there is no neighbour.
						if (this.PhotoNavigation == NavigationDisplay.DisplayAsLinks) {
							// Back control
							this.lnkBack = new LinkButton();
							this.lnkBack.ID = "lnkBack";
							this.lnkBack.Text = this.ReturnLinkCaption;
							this.lnkBack.ApplyStyle(this._ReturnLinkStyle);
							this.lnkBack.CausesValidation = false;
							this.lnkBack.CommandName = "back";
							this.lnkBack.Command += new CommandEventHandler(NavigateLinks_Command);

							// Previous control
							this.lnkPrevious = new LinkButton();
							this.lnkPrevious.ID = "lnkPrevious";
							this.lnkPrevious.Text = this.PreviousLinkCaption;
							if (s_PrevFile != string.Empty)
								this.lnkPrevious.CommandName = s_PrevFile;
							this.lnkPrevious.ApplyStyle(this._PreviousLinkStyle);
							this.lnkPrevious.CausesValidation = false;
							this.lnkPrevious.CommandName = s_PrevFile;
							this.lnkPrevious.Command += new CommandEventHandler(NavigateLinks_Command);

							// Next control
							this.lnkNext = new LinkButton();
							this.lnkNext.ID = "lnkNext";
							this.lnkNext.Text = this.NextLinkCaption;
							if (s_NextFile != string.Empty)
								this.lnkNext.CommandName = s_NextFile;
							this.lnkNext.ApplyStyle(this._NextLinkStyle);
							this.lnkNext.CausesValidation = false;
							this.lnkNext.CommandName = s_NextFile;
							this.lnkNext.Command += new CommandEventHandler(NavigateLinks_Command);
						}
						else {
							// Back control
							this.imgBack = new ImageButton();
							this.imgBack.ID = "imgBack";
							this.imgBack.ImageUrl = this.ReturnImageUrl;
							this.imgBack.CausesValidation = false;
							this.imgBack.CommandName = "back";
							this.imgBack.Command += new CommandEventHandler(NavigateLinks_Command);

							// Previous control
							this.imgPrevious = new ImageButton();
							this.imgPrevious.ID = "imgPrevious";
							if (s_PrevFile != string.Empty)
								this.imgPrevious.CommandName = s_PrevFile;
							this.imgPrevious.ImageUrl = this.PreviousImageUrl;
							this.imgPrevious.CausesValidation = false;
							this.imgPrevious.CommandName = s_PrevFile;
							this.imgPrevious.Command += new CommandEventHandler(NavigateLinks_Command);

							// Next control
							this.imgNext = new ImageButton();
							this.imgNext.ID = "imgNext";
							if (s_NextFile != string.Empty)
								this.imgNext.CommandName = s_NextFile;
							this.imgNext.ImageUrl = this.NextImageUrl;
							this.imgNext.CausesValidation = false;
							this.imgNext.CommandName = s_NextFile;
							this.imgNext.Command += new CommandEventHandler(NavigateLinks_Command);
						}

						// This inner table holds the photo and its captions in one row, and the
						// navigation controls in a second row.
						this.Controls.Add(new LiteralControl("<table cellpadding='0' cellspacing='0' border='0'><tr><td align='" + this.NavLinksAlign.ToString() + "'>"));

						// The anchor opens the full-size image in a window named after the photo's
						// file name. Clicking a different photo therefore opens a separate window
						// rather than reusing one.
						if (this.FullScreenOnPhotoClick)
							this.Controls.Add(new LiteralControl("<a href='" + this.ResolveClientUrl(this.imgPhoto.ImageUrl) + "' target='_" + this.PhotoFileName + "' border='0' alt=''>"));
						this.Controls.Add(this.imgPhoto);

						if (this.FullScreenOnPhotoClick)
							this.Controls.Add(new LiteralControl("</a>"));

						// Add file info if requested
						if (this.DisplayFileNameUnderPhoto || this.DisplayFileSizeUnderPhoto || this.DisplayFileDateUnderPhoto)
							this.Controls.Add(new LiteralControl("<br/>"));

						// The file name caption is a plain hyperlink to the image URL, not a
						// postback control, so clicking it raises no gallery event.
						if (this.DisplayFileNameUnderPhoto) {
							HyperLink lblFilename = new HyperLink();
							lblFilename.NavigateUrl = this.imgPhoto.ImageUrl;
							lblFilename.ApplyStyle(this._FilenameCaptionStyle);
							lblFilename.Text = this.PhotoFileName + "&nbsp;&nbsp;";
							this.Controls.Add(lblFilename);
						}

						if (this.DisplayFileSizeUnderPhoto) {
							Label lblFileSize = new Label();
							lblFileSize.ApplyStyle(this._FilenameCaptionStyle);
							// Size and date come from the ImageFile found in the scan above. A
							// photo that is not in o_ImageList shows the default values of a new
							// ImageFile.
							lblFileSize.Text = iFile.FileSize.ToString() + "&nbsp;bytes&nbsp;&nbsp;";
							// View state is turned off because the text is recomputed on every
							// rebuild from o_ImageList, which already travels in view state.
							lblFileSize.EnableViewState = false;
							this.Controls.Add(lblFileSize);
						}

						if (this.DisplayFileDateUnderPhoto) {
							Label lblFileDate = new Label();
							lblFileDate.ApplyStyle(this._FilenameCaptionStyle);
							lblFileDate.Text = iFile.FileDate.ToString();
							lblFileDate.EnableViewState = false;
							this.Controls.Add(lblFileDate);
						}

						// The back control is always added. Previous and next are added only when
						// that neighbour exists, and the spacer between them only when both exist.
						// Without an HttpContext all three are added, so the full layout can be
						// seen.
						if (this.ShowNavigationLinks) {
							this.Controls.Add(new LiteralControl("<br/><br/></td></tr><tr><td align='" + this.NavLinksAlign.ToString() + "'>"));
							if (this.PhotoNavigation == NavigationDisplay.DisplayAsLinks) {
								this.Controls.Add(this.lnkBack);
								this.Controls.Add(new LiteralControl("&nbsp;&nbsp;"));

								if (Context == null || s_PrevFile != string.Empty)
									this.Controls.Add(this.lnkPrevious);

								if (Context == null || (s_PrevFile != string.Empty && s_NextFile != string.Empty))
									this.Controls.Add(new LiteralControl("&nbsp;&nbsp;"));

								if (Context == null || s_NextFile != string.Empty)
									this.Controls.Add(this.lnkNext);
							}
							else {
								this.Controls.Add(this.imgBack);
								this.Controls.Add(new LiteralControl("&nbsp;&nbsp;"));

								if (Context == null || s_PrevFile != string.Empty)
									this.Controls.Add(this.imgPrevious);

								if (Context == null || (s_PrevFile != string.Empty && s_NextFile != string.Empty))
									this.Controls.Add(new LiteralControl("&nbsp;&nbsp;"));

								if (Context == null || s_NextFile != string.Empty)
									this.Controls.Add(this.imgNext);
							}
						}
						this.Controls.Add(new LiteralControl("</td></tr></table>"));
					}
					break;
			}

			// Closes the content cell and the outer table that were opened before the heading.
			this.Controls.Add(new LiteralControl("</td></tr></table>"));

			// This marks the tree as built, so EnsureChildControls in Render skips a rebuild
			// unless a setter or handler has cleared the flag since.
			base.ChildControlsCreated = true;
		}

		/// <summary>
		/// Builds a Panel containing an optional up-folder link and one link per entry of
		/// o_FolderList, placing FolderColumns links on each line. CreateChildControls calls it at
		/// most once per build, because exactly one folder position applies, so the fixed IDs
		/// inside it stay unique.
		/// </summary>
		protected void RenderFolders(System.Web.UI.ControlCollection controls) {
			LinkButton lnk = new LinkButton();
			Panel pnlFolders = new Panel();
			lnk.ID = "lnkUpFolderLink";
			lnk.Text = this.UpFolderCaption;
			lnk.Width = this.FolderListWidth;
			lnk.CausesValidation = false;

			lnk.ApplyStyle(this._UpFolderLinkStyle);
			// The link and the optional image both lead to NavigateUpOneFolder through their click
			// handlers. Both are only added while o_PathStack is non-empty, which keeps Pop from
			// running on an empty stack.
			lnk.Click += new EventHandler(lnkUpFolderLink_Click);

			pnlFolders.ID = "pnlFolders";
			pnlFolders.ApplyStyle(this._FolderPanelStyle);

			if (this.DisplayFolderImage) {
				imgUpFolder = new ImageButton();
				imgUpFolder.ImageUrl = this.UpFolderImageUrl;
				imgUpFolder.CausesValidation = false;
				imgUpFolder.Click += new ImageClickEventHandler(imgUpFolder_Click);
			}

			// The up-folder controls only appear below the top level, or without an HttpContext.
			// Here they are placed above the folders, with a blank line after them.
			if (o_PathStack.Count > 0 || Context == null) {
				if (this.UpFolderLinkPosition == UpFolderLinkPosition.AboveFolders) {
					if (this.DisplayFolderImage) {
						pnlFolders.Controls.Add(imgUpFolder);
						pnlFolders.Controls.Add(new LiteralControl("&nbsp;"));
					}
					pnlFolders.Controls.Add(lnk);
					pnlFolders.Controls.Add(new LiteralControl("<br/><br/>"));
				}
			}

			int col = 0;
			int row = 0;
			// SortedList enumerates in key order, so folders appear sorted by name. Folder buttons
			// get no explicit ID, so their generated IDs follow their position among the panel's
			// children.
			foreach (System.Collections.DictionaryEntry folderItem in o_FolderList) {
				string folderPath = (string)folderItem.Key;
				FolderRenderEventArgs args = new FolderRenderEventArgs(folderPath);
				if (this.FolderRender != null)
					this.FolderRender(this, args);

				if (!args.Cancel) {
					if (this.DisplayFolderImage) {
						ImageButton imgFolder = new ImageButton();
						imgFolder.ImageUrl = this.FolderImageUrl;
						imgFolder.CausesValidation = false;
						// The folder name travels as CommandName to lnkFolder_Command. The image
						// button and the link both carry it, so either one enters the folder.
						imgFolder.CommandName = folderPath;
						imgFolder.Command += new CommandEventHandler(lnkFolder_Command);
						pnlFolders.Controls.Add(imgFolder);
						pnlFolders.Controls.Add(new LiteralControl("&nbsp;"));
					}

					LinkButton lnkFolder = new LinkButton();
					lnkFolder.Text = folderPath;
					lnkFolder.Width = this.FolderListWidth;
					lnkFolder.CausesValidation = false;
					lnkFolder.CommandName = folderPath;
					lnkFolder.Command += new CommandEventHandler(lnkFolder_Command);
					lnkFolder.ApplyStyle(_FolderNameStyle);
					pnlFolders.Controls.Add(lnkFolder);

					// After FolderColumns links, a <br/> ends the line. A second <br/> adds a
					// blank line while the row count is below the folder count. With one column
					// and three folders, the first two folders each get a blank line after them
					// and the last gets a single break. Cancelled folders take no slot.
					col++;
					if (col == this.FolderColumns) {
						pnlFolders.Controls.Add(new LiteralControl("<br/>"));
						row++;
						if (row < o_FolderList.Count)
							pnlFolders.Controls.Add(new LiteralControl("<br/>"));
						col = 0;
					}
				}
			}
			// A partly filled last line is closed here. With two columns and three folders, col
			// ends at 1, so the third folder is followed by a line break and a blank line.
			if (col < this.FolderColumns && col > 0)
				pnlFolders.Controls.Add(new LiteralControl("<br/><br/>"));

			// For the BelowFolders placement, the up-folder controls come after a line break under
			// the list. They appear on the same condition as the placement above.
			if (o_PathStack.Count > 0 || Context == null) {
				if (this.UpFolderLinkPosition == UpFolderLinkPosition.BelowFolders) {
					// Add the folder list reference
					pnlFolders.Controls.Add(new LiteralControl("<br/>"));
					if (this.DisplayFolderImage) {
						pnlFolders.Controls.Add(imgUpFolder);
						pnlFolders.Controls.Add(new LiteralControl("&nbsp;"));
					}
					pnlFolders.Controls.Add(lnk);
				}
			}

			controls.Add(pnlFolders);
		}

		/// <summary>
		/// Creates the page navigation controls, then a table of the current page's thumbnails
		/// wrapped every ThumbnailsAcross cells, then a row holding the previous and next page
		/// controls. Everything is placed inside one Panel that is added to the given collection at
		/// the end.
		/// </summary>
		protected void RenderThumbnails(System.Web.UI.ControlCollection controls) {
			Panel pnlThumbnails = new Panel();
			pnlThumbnails.ID = "pnlThumbnails";
			pnlThumbnails.ApplyStyle(this._ThumbnailPanelStyle);

			// Both navigation controls are always created, but they are only added below when the
			// current page allows it. Their CommandName of "prev" or "next" is read by
			// ThumbnailPaging_Command.
			if (this.ThumbnailNavigation == NavigationDisplay.DisplayAsLinks) {
				// Previous Page control
				lnkPreviousPage = new LinkButton();
				lnkPreviousPage.ID = "lnkPreviousPage";
				lnkPreviousPage.Text = this.PreviousPageLinkCaption;
				lnkPreviousPage.CausesValidation = false;
				lnkPreviousPage.ApplyStyle(_PreviousPageLinkStyle);
				lnkPreviousPage.CommandName = "prev";
				lnkPreviousPage.Command += new CommandEventHandler(ThumbnailPaging_Command);

				// Next control
				lnkNextPage = new LinkButton();
				lnkNextPage.ID = "lnkNextPage";
				lnkNextPage.Text = this.NextPageLinkCaption;
				lnkNextPage.CausesValidation = false;
				lnkNextPage.ApplyStyle(this._NextPageLinkStyle);
				lnkNextPage.CommandName = "next";
				lnkNextPage.Command += new CommandEventHandler(ThumbnailPaging_Command);
			}
			else {
				// Previous Page control
				imgPreviousPage = new ImageButton();
				imgPreviousPage.ID = "imgPreviousPage";
				imgPreviousPage.ImageUrl = this.PreviousPageImageUrl;
				imgPreviousPage.CausesValidation = false;
				imgPreviousPage.CommandName = "prev";
				imgPreviousPage.Command += new CommandEventHandler(ThumbnailPaging_Command);

				// Next control
				imgNextPage = new ImageButton();
				imgNextPage.ID = "imgNextPage";
				imgNextPage.ImageUrl = this.NextPageImageUrl;
				imgNextPage.CausesValidation = false;
				imgNextPage.CommandName = "next";
				imgNextPage.Command += new CommandEventHandler(ThumbnailPaging_Command);
			}

			// childControls and pnlThumbnails.Controls are the same collection. Adds through
			// either name land in one sequence.
			System.Web.UI.ControlCollection childControls = pnlThumbnails.Controls;

			childControls.Add(new LiteralControl("<table cellpadding='" + this.CellPadding.ToString() + "' cellspacing='" + this.CellSpacing.ToString() + "' border='0'><tr>"));
			int thumbsAcross = 0;
			int thumbsPerPage = 0;
			int renderedThumbs = 0;
			// Adding 0.99 before truncating rounds the page count up. For example, 41 images at 20
			// per page gives 2.05 + 0.99 = 3.04, which is 3 pages. 40 images gives 2.99, which is
			// 2 pages, and no images gives 0 pages.
			int pageCount = (int)((float)this.o_ImageList.Count / (float)this.MaxThumbnailsPerPage + 0.99);
			foreach (ImageFile imageItem in this.o_ImageList) {
				string thumbnailPath = imageItem.ThumbnailFileName;
				ThumbnailRenderEventArgs args = new ThumbnailRenderEventArgs(thumbnailPath);

				if (this.ThumbnailRender != null)
					this.ThumbnailRender(this, args);

				if (!args.Cancel) {
					renderedThumbs++;
					// Each shown image's page comes from its 1-based running count, computed the
					// same way. At 20 per page, the 20th image gives 1.99, so page 1, and the 21st
					// gives 2.04, so page 2. Images on earlier pages are still counted, and still
					// raise ThumbnailRender, but produce no cell.
					int thumbnailPage = (int)((float)renderedThumbs / (float)this.MaxThumbnailsPerPage + 0.99);
					if (thumbnailPage == this.CurrentThumbnailPage) {
						thumbsAcross++;
						thumbsPerPage++;

						ImageButton imgThumbnail = new ImageButton();
						// The thumbnail is loaded from its tn_ file in the current folder URL. The
						// CommandName carries the full photo's name, which imgThumbnail_Command
						// uses to switch to that photo.
						imgThumbnail.ImageUrl = this.CurrentUrl + "/" + thumbnailPath;
						imgThumbnail.CausesValidation = false;
						imgThumbnail.CommandName = imageItem.PhotoFileName;
						imgThumbnail.ApplyStyle(_ThumbnailStyle);
						imgThumbnail.Command += new CommandEventHandler(imgThumbnail_Command);

						// Each thumbnail gets its own table cell, aligned by the thumbnail
						// alignment properties. The optional name, size and date follow it in the
						// same cell, each after a line break.
						childControls.Add(new LiteralControl("<td valign='" + this.ThumbnailVerticalAlign.ToString() + "' align='" + this.ThumbnailHorizontalAlign.ToString() + "'>"));
						pnlThumbnails.Controls.Add(imgThumbnail);

						if (this.DisplayFileNameUnderThumbnail) {
							LinkButton lnkFileName = new LinkButton();
							lnkFileName.CommandName = imageItem.PhotoFileName;
							lnkFileName.ApplyStyle(this._FilenameCaptionStyle);
							lnkFileName.CausesValidation = false;
							lnkFileName.Text = imageItem.PhotoFileName;
							lnkFileName.Command += new CommandEventHandler(imgThumbnail_Command);
							pnlThumbnails.Controls.Add(new LiteralControl("<br/>"));
							pnlThumbnails.Controls.Add(lnkFileName);
						}

						if (this.DisplayFileSizeUnderThumbnail) {
							Label lblFileSize = new Label();
							lblFileSize.ApplyStyle(this._FilenameCaptionStyle);
							lblFileSize.Text = imageItem.FileSize.ToString() + "&nbsp;bytes&nbsp;&nbsp;";
							lblFileSize.EnableViewState = false;
							pnlThumbnails.Controls.Add(new LiteralControl("<br/>"));
							pnlThumbnails.Controls.Add(lblFileSize);
						}

						if (this.DisplayFileDateUnderThumbnail) {
							Label lblFileDate = new Label();
							lblFileDate.ApplyStyle(this._FilenameCaptionStyle);
							lblFileDate.Text = imageItem.FileDate.ToString();
							lblFileDate.EnableViewState = false;
							pnlThumbnails.Controls.Add(new LiteralControl("<br/>"));
							pnlThumbnails.Controls.Add(lblFileDate);
						}

						pnlThumbnails.Controls.Add(new LiteralControl("</td>"));

						// The row closes once ThumbnailsAcross cells have been added. With 5
						// across, the 5th, 10th and 15th thumbnails each end a row and open the
						// next.
						if (thumbsAcross >= this.ThumbnailsAcross) {
							pnlThumbnails.Controls.Add(new LiteralControl("</tr><tr>"));
							thumbsAcross = 0;
						}

						// The loop stops as soon as a full page has been collected, so images
						// after the current page never raise ThumbnailRender.
						if (thumbsPerPage == this.MaxThumbnailsPerPage)
							break;
					}
				}
			}

			// renderedThumbs counts every image that was not cancelled, on any page. This empty
			// cell is only added when no image passed ThumbnailRender at all.
			if (renderedThumbs == 0)
				pnlThumbnails.Controls.Add(new LiteralControl("<td></td>"));

			// The navigation cell spans ThumbnailsAcross columns, so it lines up under the whole
			// grid.
			childControls.Add(new LiteralControl("</tr><tr><td colspan='" + this.ThumbnailsAcross + "' align='" + this.ThumbnailsNavLinksAlign.ToString() + "'>"));

			// Without braces, each else binds to the inner if. The page test therefore decides
			// whether a control is added at all, and the navigation mode then picks the link or
			// the image.
			if (this.CurrentThumbnailPage > 1 || Context == null)
				if (this.ThumbnailNavigation == NavigationDisplay.DisplayAsLinks)
					pnlThumbnails.Controls.Add(lnkPreviousPage);
				else
					pnlThumbnails.Controls.Add(imgPreviousPage);

			// The spacer only appears when both controls are shown, that is, on a page strictly
			// between the first and the last.
			if ((this.CurrentThumbnailPage > 1 && this.CurrentThumbnailPage < pageCount) || Context == null)
				pnlThumbnails.Controls.Add(new LiteralControl("&nbsp;&nbsp;"));

			if (this.CurrentThumbnailPage < pageCount || Context == null)
				if (this.ThumbnailNavigation == NavigationDisplay.DisplayAsLinks)
					pnlThumbnails.Controls.Add(lnkNextPage);
				else
					pnlThumbnails.Controls.Add(imgNextPage);

			pnlThumbnails.Controls.Add(new LiteralControl("</td></tr></table>"));

			controls.Add(pnlThumbnails);
		}

		protected override void Render(System.Web.UI.HtmlTextWriter output) {
			// Runs CreateChildControls when ChildControlsCreated is false. Changes made by
			// property setters or postback handlers after the last build are therefore reflected
			// in the output.
			this.EnsureChildControls();
			base.Render(output);
		}

		/// <summary>
		/// Uses a fixed layout of 20 slots that LoadViewState reads back by the same indexes. Slot
		/// 0 is the base state. The image list, the folder list and the three stacks are stored as
		/// the objects themselves, and the other fourteen slots hold each style's own saved state.
		/// </summary>
		protected override object SaveViewState() {
			object[] state = new object[20];
			state[0] = base.SaveViewState();
			state[1] = this.o_ImageList;

			state[2] = ((IStateManager)this._HeadingStyle).SaveViewState();
			state[3] = ((IStateManager)this._ReturnLinkStyle).SaveViewState();
			state[4] = ((IStateManager)this._NextLinkStyle).SaveViewState();
			state[5] = ((IStateManager)this._PreviousLinkStyle).SaveViewState();
			state[6] = ((IStateManager)this._NextPageLinkStyle).SaveViewState();
			state[7] = ((IStateManager)this._PreviousPageLinkStyle).SaveViewState();
			state[8] = ((IStateManager)this._ThumbnailStyle).SaveViewState();
			state[9] = ((IStateManager)this._PhotoStyle).SaveViewState();

			state[10] = this.o_FolderList;
			state[11] = ((IStateManager)this._FolderNameStyle).SaveViewState();
			state[12] = this.o_PathStack;
			state[13] = this.o_UrlStack;
			state[14] = ((IStateManager)this._UpFolderLinkStyle).SaveViewState();
			state[15] = ((IStateManager)this._FolderNameHeadingStyle).SaveViewState();
			state[16] = this.o_FolderStack;
			state[17] = ((IStateManager)this._FilenameCaptionStyle).SaveViewState();
			state[18] = ((IStateManager)this._FolderPanelStyle).SaveViewState();
			state[19] = ((IStateManager)this._ThumbnailPanelStyle).SaveViewState();

			return state;
		}

		/// <summary>
		/// A null savedState restores nothing, and the fields keep their constructed empty values.
		/// The base state is loaded first, so view-state properties such as CurrentPath are
		/// available once the lists are back.
		/// </summary>
		protected override void LoadViewState(object savedState) {
			object[] state = null;

			if (savedState != null) {
				state = (object[])savedState;
				base.LoadViewState(state[0]);
				this.o_ImageList = (ArrayList)state[1];
				((IStateManager)this._HeadingStyle).LoadViewState(state[2]);
				((IStateManager)this._ReturnLinkStyle).LoadViewState(state[3]);
				((IStateManager)this._NextLinkStyle).LoadViewState(state[4]);
				((IStateManager)this._PreviousLinkStyle).LoadViewState(state[5]);
				((IStateManager)this._NextPageLinkStyle).LoadViewState(state[6]);
				((IStateManager)this._PreviousPageLinkStyle).LoadViewState(state[7]);
				((IStateManager)this._ThumbnailStyle).LoadViewState(state[8]);
				((IStateManager)this._PhotoStyle).LoadViewState(state[9]);
				this.o_FolderList = (SortedList)state[10];
				((IStateManager)this._FolderNameStyle).LoadViewState(state[11]);
				this.o_PathStack = (Stack)state[12];
				this.o_UrlStack = (Stack)state[13];
				((IStateManager)this._UpFolderLinkStyle).LoadViewState(state[14]);
				((IStateManager)this._FolderNameHeadingStyle).LoadViewState(state[15]);
				this.o_FolderStack = (Stack)state[16];
				((IStateManager)this._FilenameCaptionStyle).LoadViewState(state[17]);
				((IStateManager)this._FolderPanelStyle).LoadViewState(state[18]);
				((IStateManager)this._ThumbnailPanelStyle).LoadViewState(state[19]);
			}
		}

		/// <summary>
		/// Each style begins tracking along with the control. Changes made to a style after this
		/// point, including through the style properties, are then recorded in that style's own
		/// view state and saved in its slot.
		/// </summary>
		protected override void TrackViewState() {
			base.TrackViewState();
			if (this._HeadingStyle != null)
				((IStateManager)this._HeadingStyle).TrackViewState();
			if (this._ReturnLinkStyle != null)
				((IStateManager)this._ReturnLinkStyle).TrackViewState();
			if (this._NextLinkStyle != null)
				((IStateManager)this._NextLinkStyle).TrackViewState();
			if (this._PreviousLinkStyle != null)
				((IStateManager)this._PreviousLinkStyle).TrackViewState();
			if (this._NextPageLinkStyle != null)
				((IStateManager)this._NextPageLinkStyle).TrackViewState();
			if (this._PreviousPageLinkStyle != null)
				((IStateManager)this._PreviousPageLinkStyle).TrackViewState();
			if (this._ThumbnailStyle != null)
				((IStateManager)this._ThumbnailStyle).TrackViewState();
			if (this._PhotoStyle != null)
				((IStateManager)this._PhotoStyle).TrackViewState();
			if (this._FolderNameStyle != null)
				((IStateManager)this._FolderNameStyle).TrackViewState();
			if (this._UpFolderLinkStyle != null)
				((IStateManager)this._UpFolderLinkStyle).TrackViewState();
			if (this._FolderNameHeadingStyle != null)
				((IStateManager)this._FolderNameHeadingStyle).TrackViewState();
			if (this._FilenameCaptionStyle != null)
				((IStateManager)this._FilenameCaptionStyle).TrackViewState();
			if (this._FolderPanelStyle != null)
				((IStateManager)this._FolderPanelStyle).TrackViewState();
			if (this._ThumbnailPanelStyle != null)
				((IStateManager)this._ThumbnailPanelStyle).TrackViewState();
		}


		#region "Appearance"
		/// <summary>
		/// All the view-state properties from here on follow the same pattern. The getter returns
		/// the default when nothing is stored. The setter clears ChildControlsCreated, so the next
		/// EnsureChildControls, at the latest in Render, rebuilds the tree with the new value.
		/// </summary>
		[
		Description("Gets or sets the caption to use in the gallery heading."),
		Category("Appearance"),
		DefaultValue("My Photo Gallery"),
		]
		public string HeadingCaption {
			get {
				if (this.ViewState["HeadingCaption"] == null) {
					return "My Photo Gallery";
				}
				else {
					return (string)this.ViewState["HeadingCaption"];
				}
			}
			set {
				this.ViewState["HeadingCaption"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Gets or sets the caption to use for the up-folder link."),
		Category("Appearance"),
		DefaultValue("Up one folder"),
		]
		public string UpFolderCaption {
			get {
				if (this.ViewState["UpFolderCaption"] == null) {
					return "Up one folder";
				}
				else {
					return (string)this.ViewState["UpFolderCaption"];
				}
			}
			set {
				this.ViewState["UpFolderCaption"] = value;
				base.ChildControlsCreated = false;
			}
		}

		/// <summary>
		/// Besides deciding whether the heading block is built in thumbnail mode, this value also
		/// sets the Visible flag of the heading link in both modes.
		/// </summary>
		[
		Description("Determines whether or not to display the heading over the thumbnails."),
		Category("Appearance"),
		DefaultValue(true)
		]
		public bool DisplayHeadingOverThumbnails {
			get {
				if (this.ViewState["DisplayHeadingOverThumbnails"] == null) {
					return true;
				}
				else {
					return (bool)this.ViewState["DisplayHeadingOverThumbnails"];
				}
			}
			set {
				this.ViewState["DisplayHeadingOverThumbnails"] = value;
				base.ChildControlsCreated = false;
			}
		}

		/// <summary>
		/// Only read in SinglePhoto mode, where it decides whether the heading block and folder
		/// name are built above the photo.
		/// </summary>
		[
		Description("Determines whether or not to display the heading over each photo."),
		Category("Appearance"),
		DefaultValue(true)
		]
		public bool DisplayHeadingOverPhoto {
			get {
				if (this.ViewState["DisplayHeadingOverPhoto"] == null) {
					return true;
				}
				else {
					return (bool)this.ViewState["DisplayHeadingOverPhoto"];
				}
			}
			set {
				this.ViewState["DisplayHeadingOverPhoto"] = value;
				base.ChildControlsCreated = false;
			}
		}

		/// <summary>
		/// Controls only the second row under the photo. When it is false, the back, previous and
		/// next controls are still created but never added.
		/// </summary>
		[
		Description("Determines whether or not to display the navigation links with each photo."),
		Category("Appearance"),
		DefaultValue(true)
		]
		public bool ShowNavigationLinks {
			get {
				if (this.ViewState["ShowNavigationLinks"] == null) {
					return true;
				}
				else {
					return (bool)this.ViewState["ShowNavigationLinks"];
				}
			}
			set {
				this.ViewState["ShowNavigationLinks"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Gets or sets the caption for the 'Next' link."),
		Category("Appearance"),
		DefaultValue("NEXT"),
		]
		public string NextLinkCaption {
			get {
				if (this.ViewState["NextLinkCaption"] == null) {
					return "NEXT";
				}
				else {
					return (string)this.ViewState["NextLinkCaption"];
				}
			}
			set {
				this.ViewState["NextLinkCaption"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Gets or sets the caption for the 'Previous' link."),
		Category("Appearance"),
		DefaultValue("PREVIOUS"),
		]
		public string PreviousLinkCaption {
			get {
				if (this.ViewState["PreviousLinkCaption"] == null) {
					return "PREVIOUS";
				}
				else {
					return (string)this.ViewState["PreviousLinkCaption"];
				}
			}
			set {
				this.ViewState["PreviousLinkCaption"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Gets or sets the caption for the 'Next' link in the thumbnails view."),
		Category("Appearance"),
		DefaultValue(">>"),
		]
		public string NextPageLinkCaption {
			get {
				if (this.ViewState["NextPageLinkCaption"] == null) {
					return ">>";
				}
				else {
					return (string)this.ViewState["NextPageLinkCaption"];
				}
			}
			set {
				this.ViewState["NextPageLinkCaption"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Gets or sets the caption for the 'Previous' link in the thumbnails view."),
		Category("Appearance"),
		DefaultValue("<<"),
		]
		public string PreviousPageLinkCaption {
			get {
				if (this.ViewState["PreviousPageLinkCaption"] == null) {
					return "<<";
				}
				else {
					return (string)this.ViewState["PreviousPageLinkCaption"];
				}
			}
			set {
				this.ViewState["PreviousPageLinkCaption"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Gets or sets the caption for the 'Return to thumbnails' link."),
		Category("Appearance"),
		DefaultValue("RETURN"),
		]
		public string ReturnLinkCaption {
			get {
				if (this.ViewState["ReturnLinkCaption"] == null) {
					return "RETURN";
				}
				else {
					return (string)this.ViewState["ReturnLinkCaption"];
				}
			}
			set {
				this.ViewState["ReturnLinkCaption"] = value;
				base.ChildControlsCreated = false;
			}
		}

		/// <summary>
		/// Used both to wrap thumbnail rows and as the column span of the page navigation cell, so
		/// the two always agree.
		/// </summary>
		[
		Description("Gets or sets the number of thumbnails to display across."),
		Category("Appearance"),
		DefaultValue(5),
		]
		public int ThumbnailsAcross {
			get {
				if (this.ViewState["ThumbnailsAcross"] == null) {
					return 5;
				}
				else {
					return (int)this.ViewState["ThumbnailsAcross"];
				}
			}
			set {
				this.ViewState["ThumbnailsAcross"] = value;
				base.ChildControlsCreated = false;
			}
		}

		/// <summary>
		/// The divisor in both page count calculations and in each thumbnail's page number. It also
		/// ends the thumbnail loop once this many cells are built.
		/// </summary>
		[
		Description("Gets or sets the total number of thumbnails to display in a single page."),
		Category("Appearance"),
		DefaultValue(20),
		]
		public int MaxThumbnailsPerPage {
			get {
				if (this.ViewState["MaxThumbnailsPerPage"] == null) {
					return 20;
				}
				else {
					return (int)this.ViewState["MaxThumbnailsPerPage"];
				}
			}
			set {
				this.ViewState["MaxThumbnailsPerPage"] = value;
				base.ChildControlsCreated = false;
			}
		}

		/// <summary>
		/// A 1-based page number. ThumbnailPaging_Command moves it by one and keeps it within
		/// range, and every folder or heading navigation sets it back to 1.
		/// </summary>
		[
		Description("Gets or sets the current thumbnail page."),
		Category("Appearance"),
		DefaultValue(1),
		]
		public int CurrentThumbnailPage {
			get {
				if (this.ViewState["CurrentThumbnailPage"] == null) {
					return 1;
				}
				else {
					return (int)this.ViewState["CurrentThumbnailPage"];
				}
			}
			set {
				this.ViewState["CurrentThumbnailPage"] = value;
				base.ChildControlsCreated = false;
			}
		}

		/// <summary>
		/// The limit is applied to the side chosen by PhotoMaxSizeAspect, and the other side is
		/// derived from the photo file's own proportions when the view is built.
		/// </summary>
		[
		Description("Gets or sets the maximum width for displaying the photo.  The height will be calculated using the same aspect ratio as the original photo image as it exists on file."),
		Category("Appearance"),
		DefaultValue(500),
		]
		public int PhotoMaxSize {
			get {
				if (this.ViewState["PhotoMaxSize"] == null) {
					return 500;
				}
				else {
					return (int)this.ViewState["PhotoMaxSize"];
				}
			}
			set {
				this.ViewState["PhotoMaxSize"] = value;
				base.ChildControlsCreated = false;
			}
		}

		/// <summary>
		/// Only affects thumbnails written after the change. Existing tn_ files are reused by
		/// GetImagesForFolder unless ForceThumbnailRecreation is set.
		/// </summary>
		[
		Description("Gets or sets the maximum width for creating and displaying the thumbnail.  The height will be calculated using the same aspect ratio as the original photo image as it exists on file."),
		Category("Appearance"),
		DefaultValue(100),
		]
		public int ThumbnailMaxSize {
			get {
				if (this.ViewState["ThumbnailMaxSize"] == null) {
					return 100;
				}
				else {
					return (int)this.ViewState["ThumbnailMaxSize"];
				}
			}
			set {
				this.ViewState["ThumbnailMaxSize"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Gets or sets the aspect direction to apply the PhotoMaxSize to - the other will be auto-calculated based on the photo's original aspect ratio."),
		Category("Appearance"),
		DefaultValue(MaxSizeAspect.Height)
		]
		public MaxSizeAspect PhotoMaxSizeAspect {
			get {
				if (this.ViewState["PhotoMaxSizeAspect"] == null) {
					return MaxSizeAspect.Height;
				}
				else {
					return (MaxSizeAspect)this.ViewState["PhotoMaxSizeAspect"];
				}
			}
			set {
				this.ViewState["PhotoMaxSizeAspect"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Gets or sets the aspect direction to apply the ThumbnailMaxSize to - the other will be auto-calculated based on the photo's original aspect ratio."),
		Category("Appearance"),
		DefaultValue(MaxSizeAspect.Height)
		]
		public MaxSizeAspect ThumbnailMaxSizeAspect {
			get {
				if (this.ViewState["ThumbnailMaxSizeAspect"] == null) {
					return MaxSizeAspect.Height;
				}
				else {
					return (MaxSizeAspect)this.ViewState["ThumbnailMaxSizeAspect"];
				}
			}
			set {
				this.ViewState["ThumbnailMaxSizeAspect"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Gets or sets the cell padding used within the gallery table cells."),
		Category("Appearance"),
		DefaultValue(1),
		]
		public int CellPadding {
			get {
				if (this.ViewState["CellPadding"] == null) {
					return 1;
				}
				else {
					return (int)this.ViewState["CellPadding"];
				}
			}
			set {
				this.ViewState["CellPadding"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Gets or sets the cell spacing used in the gallery table."),
		Category("Appearance"),
		DefaultValue(1),
		]
		public int CellSpacing {
			get {
				if (this.ViewState["CellSpacing"] == null) {
					return 1;
				}
				else {
					return (int)this.ViewState["CellSpacing"];
				}
			}
			set {
				this.ViewState["CellSpacing"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Gets or sets the position of the 'up-folder' link relative to the folder list."),
		Category("Appearance"),
		DefaultValue(UpFolderLinkPosition.AboveFolders),
		]
		public UpFolderLinkPosition UpFolderLinkPosition {
			get {
				if (this.ViewState["UpFolderLinkPosition"] == null) {
					return UpFolderLinkPosition.AboveFolders;
				}
				else {
					return (UpFolderLinkPosition)this.ViewState["UpFolderLinkPosition"];
				}
			}
			set {
				this.ViewState["UpFolderLinkPosition"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Determines the position to display the folder list in (see FolderDisplay property)."),
		Category("Appearance"),
		DefaultValue(FolderListPosition.Left)
		]
		public FolderListPosition FolderListPosition {
			get {
				if (this.ViewState["FolderListPosition"] == null) {
					return FolderListPosition.Left;
				}
				else {
					return (FolderListPosition)this.ViewState["FolderListPosition"];
				}
			}
			set {
				this.ViewState["FolderListPosition"] = value;
				base.ChildControlsCreated = false;
			}
		}

		/// <summary>
		/// Read by RenderFolders as the number of folder links on a line before a line break.
		/// </summary>
		[
		Description("Gets or sets the columns to display for the folder list."),
		Category("Appearance"),
		DefaultValue(1),
		]
		public int FolderColumns {
			get {
				if (this.ViewState["FolderColumns"] == null) {
					return 1;
				}
				else {
					return (int)this.ViewState["FolderColumns"];
				}
			}
			set {
				this.ViewState["FolderColumns"] = value;
				base.ChildControlsCreated = false;
			}
		}

		/// <summary>
		/// CreateChildControls only shows the name for BelowHeading. NoDisplay also keeps the
		/// heading label from being styled.
		/// </summary>
		[
		Description("Determines if and where to display the folder name as you drill down."),
		Category("Appearance"),
		DefaultValue(FolderNameDisplay.BelowHeading)
		]
		public FolderNameDisplay DisplayFolderName {
			get {
				if (this.ViewState["DisplayFolderName"] == null) {
					return FolderNameDisplay.BelowHeading;
				}
				else {
					return (FolderNameDisplay)this.ViewState["DisplayFolderName"];
				}
			}
			set {
				this.ViewState["DisplayFolderName"] = value;
				base.ChildControlsCreated = false;
			}
		}

		/// <summary>
		/// Chooses between the parent URL plus the folder name, and the folder name alone, when the
		/// heading shows the current folder.
		/// </summary>
		[
		Description("If 'DisplayFolderName' is not set to 'NoDisplay', this property determines whether the full current URL will display or only the current folder name."),
		Category("Appearance"),
		DefaultValue(true)
		]
		public bool DisplayFullFolderUrl {
			get {
				if (this.ViewState["DisplayFullFolderUrl"] == null) {
					return true;
				}
				else {
					return (bool)this.ViewState["DisplayFullFolderUrl"];
				}
			}
			set {
				this.ViewState["DisplayFullFolderUrl"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Determines if the thumbnail navigation links will be displayed as links or images."),
		Category("Appearance"),
		DefaultValue(NavigationDisplay.DisplayAsLinks)
		]
		public NavigationDisplay ThumbnailNavigation {
			get {
				if (this.ViewState["ThumbnailNavigation"] == null) {
					return NavigationDisplay.DisplayAsLinks;
				}
				else {
					return (NavigationDisplay)this.ViewState["ThumbnailNavigation"];
				}
			}
			set {
				this.ViewState["ThumbnailNavigation"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Determines if the photo navigation links will be displayed as links or images."),
		Category("Appearance"),
		DefaultValue(NavigationDisplay.DisplayAsLinks)
		]
		public NavigationDisplay PhotoNavigation {
			get {
				if (this.ViewState["PhotoNavigation"] == null) {
					return NavigationDisplay.DisplayAsLinks;
				}
				else {
					return (NavigationDisplay)this.ViewState["PhotoNavigation"];
				}
			}
			set {
				this.ViewState["PhotoNavigation"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Determines whether or not to display an image next to each folder."),
		Category("Appearance"),
		DefaultValue(false)
		]
		public bool DisplayFolderImage {
			get {
				if (this.ViewState["DisplayFolderImage"] == null) {
					return false;
				}
				else {
					return (bool)this.ViewState["DisplayFolderImage"];
				}
			}
			set {
				this.ViewState["DisplayFolderImage"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Determines whether or not to display the photo's file name under the thumbnail."),
		Category("Appearance"),
		DefaultValue(false)
		]
		public bool DisplayFileNameUnderThumbnail {
			get {
				if (this.ViewState["DisplayFileNameUnderThumbnail"] == null) {
					return false;
				}
				else {
					return (bool)this.ViewState["DisplayFileNameUnderThumbnail"];
				}
			}
			set {
				this.ViewState["DisplayFileNameUnderThumbnail"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Determines whether or not to display the photo's file name under the photo."),
		Category("Appearance"),
		DefaultValue(false)
		]
		public bool DisplayFileNameUnderPhoto {
			get {
				if (this.ViewState["DisplayFileNameUnderPhoto"] == null) {
					return false;
				}
				else {
					return (bool)this.ViewState["DisplayFileNameUnderPhoto"];
				}
			}
			set {
				this.ViewState["DisplayFileNameUnderPhoto"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Determines whether or not to display the photo's file size under the thumbnail."),
		Category("Appearance"),
		DefaultValue(false)
		]
		public bool DisplayFileSizeUnderThumbnail {
			get {
				if (this.ViewState["DisplayFileSizeUnderThumbnail"] == null) {
					return false;
				}
				else {
					return (bool)this.ViewState["DisplayFileSizeUnderThumbnail"];
				}
			}
			set {
				this.ViewState["DisplayFileSizeUnderThumbnail"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Determines whether or not to display the photo's file size under the photo."),
		Category("Appearance"),
		DefaultValue(false)
		]
		public bool DisplayFileSizeUnderPhoto {
			get {
				if (this.ViewState["DisplayFileSizeUnderPhoto"] == null) {
					return false;
				}
				else {
					return (bool)this.ViewState["DisplayFileSizeUnderPhoto"];
				}
			}
			set {
				this.ViewState["DisplayFileSizeUnderPhoto"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Determines whether or not to display the photo's file date under the thumbnail."),
		Category("Appearance"),
		DefaultValue(false)
		]
		public bool DisplayFileDateUnderThumbnail {
			get {
				if (this.ViewState["DisplayFileDateUnderThumbnail"] == null) {
					return false;
				}
				else {
					return (bool)this.ViewState["DisplayFileDateUnderThumbnail"];
				}
			}
			set {
				this.ViewState["DisplayFileDateUnderThumbnail"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Determines whether or not to display the photo's file date under the photo."),
		Category("Appearance"),
		DefaultValue(false)
		]
		public bool DisplayFileDateUnderPhoto {
			get {
				if (this.ViewState["DisplayFileDateUnderPhoto"] == null) {
					return false;
				}
				else {
					return (bool)this.ViewState["DisplayFileDateUnderPhoto"];
				}
			}
			set {
				this.ViewState["DisplayFileDateUnderPhoto"] = value;
				base.ChildControlsCreated = false;
			}
		}
		#endregion

		#region "Behavior"
		/// <summary>
		/// In addition to markup, this is set by the thumbnail click, navigation and heading
		/// handlers. Because it lives in view state, the chosen view persists across postbacks.
		/// </summary>
		[
		Description("Gets or sets the display mode for the control.  This is automtically toggled if a photo is clicked from the thumbnail or if the user clicks on the 'return to thumbnails' link."),
		Category("Behavior"),
		DefaultValue(GalleryDisplayMode.ThumbnailReview)
		]
		public GalleryDisplayMode DisplayMode {
			get {
				if (this.ViewState["DisplayMode"] == null) {
					return GalleryDisplayMode.ThumbnailReview;
				}
				else {
					return (GalleryDisplayMode)this.ViewState["DisplayMode"];
				}
			}
			set {
				this.ViewState["DisplayMode"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Determines if folders will be shown when in thumbnail view."),
		Category("Behavior"),
		DefaultValue(FolderSection.Show)
		]
		public FolderSection FolderDisplay {
			get {
				if (this.ViewState["FolderDisplay"] == null) {
					return FolderSection.Show;
				}
				else {
					return (FolderSection)this.ViewState["FolderDisplay"];
				}
			}
			set {
				this.ViewState["FolderDisplay"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Determines if thumbnails will be shown when in thumbnail view."),
		Category("Behavior"),
		DefaultValue(ThumbnailSection.Show),
		]
		public ThumbnailSection ThumbnailDisplay {
			get {
				if (this.ViewState["ThumbnailDisplay"] == null) {
					return ThumbnailSection.Show;
				}
				else {
					return (ThumbnailSection)this.ViewState["ThumbnailDisplay"];
				}
			}
			set {
				this.ViewState["ThumbnailDisplay"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Gets or sets the virtual path where the photo images are stored."),
		Category("Behavior"),
		DefaultValue(""),
		Editor(typeof(System.Web.UI.Design.UrlEditor), typeof(System.Drawing.Design.UITypeEditor))
		]
		public string ImagePath {
			get {
				if (this.ViewState["ImagePath"] == null) {
					return "";
				}
				else {
					return (string)this.ViewState["ImagePath"];
				}
			}
			set {
				this.ViewState["ImagePath"] = value;
				base.ChildControlsCreated = false;
			}
		}

		/// <summary>
		/// Used to open the photo for its size and to build its URL. The handlers only set names
		/// that pass IsPlainFileName, and the SinglePhoto branch checks the name again.
		/// </summary>
		[
		Description("Gets or sets the file name of the photo image to display (when in 'SinglePhoto' mode)."),
		Category("Behavior"),
		DefaultValue("")
		]
		public string PhotoFileName {
			get {
				if (this.ViewState["PhotoFileName"] == null) {
					return "";
				}
				else {
					return (string)this.ViewState["PhotoFileName"];
				}
			}
			set {
				this.ViewState["PhotoFileName"] = value;
				base.ChildControlsCreated = false;
			}
		}

		/// <summary>
		/// Read only in GetImagesForFolder. The setter therefore leaves ChildControlsCreated alone,
		/// and the value takes effect the next time photos are listed.
		/// </summary>
		[
		Description("Forces the recreation of thumbnails on the next DataBind.  If this is set to false, then once the thumbnails are created, they are not recreated."),
		Category("Behavior"),
		DefaultValue(false)
		]
		public bool ForceThumbnailRecreation {
			get {
				if (this.ViewState["ForceThumbnailRecreation"] == null) {
					return false;
				}
				else {
					return (bool)this.ViewState["ForceThumbnailRecreation"];
				}
			}
			set {
				this.ViewState["ForceThumbnailRecreation"] = value;
			}
		}

		/// <summary>
		/// Passed as the search pattern to DirectoryInfo.GetFiles when photos are listed. Files it
		/// matches that start with tn_ are still skipped.
		/// </summary>
		[
		Description("Gets or sets the filter with which to select photos."),
		Category("Behavior"),
		DefaultValue("*.jpg"),
		]
		public string Filter {
			get {
				if (this.ViewState["Filter"] == null) {
					return "*.jpg";
				}
				else {
					return (string)this.ViewState["Filter"];
				}
			}
			set {
				this.ViewState["Filter"] = value;
				base.ChildControlsCreated = false;
			}
		}

		/// <summary>
		/// The setter leaves ChildControlsCreated as it is, so a change made after the tree is
		/// built shows from the next rebuild.
		/// </summary>
		[
		Description("Allows the photo to be clicked in order to open it full size in a new browser window."),
		Category("Behavior"),
		DefaultValue(true)
		]
		public bool FullScreenOnPhotoClick {
			get {
				if (this.ViewState["FullScreenOnPhotoClick"] == null) {
					return true;
				}
				else {
					return (bool)this.ViewState["FullScreenOnPhotoClick"];
				}
			}
			set {
				this.ViewState["FullScreenOnPhotoClick"] = value;
			}
		}
		#endregion

		#region "Images"
		/// <summary>
		/// The value is stored under the key PreviousPageUrl rather than the property name. Any
		/// code reading ViewState directly must use that key.
		/// </summary>
		[
		Description("Gets or sets the image used for the thumbnail 'previous page' link (see ThumbnailNavigation property)."),
		Category("Images"),
		DefaultValue(""),
		Editor(typeof(System.Web.UI.Design.UrlEditor), typeof(System.Drawing.Design.UITypeEditor))
		]
		public string PreviousPageImageUrl {
			get {
				if (this.ViewState["PreviousPageUrl"] == null) {
					return String.Empty;
				}
				else {
					return (string)this.ViewState["PreviousPageUrl"];
				}
			}
			set {
				this.ViewState["PreviousPageUrl"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Gets or sets the image used for the thumbnail 'next page' link (see ThumbnailNavigation property)."),
		Category("Images"),
		DefaultValue(""),
		Editor(typeof(System.Web.UI.Design.UrlEditor), typeof(System.Drawing.Design.UITypeEditor))
		]
		public string NextPageImageUrl {
			get {
				if (this.ViewState["NextPageImageUrl"] == null) {
					return String.Empty;
				}
				else {
					return (string)this.ViewState["NextPageImageUrl"];
				}
			}
			set {
				this.ViewState["NextPageImageUrl"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Gets or sets the image used for the photo 'previous' link (see PhotoNavigation property)."),
		Category("Images"),
		DefaultValue(""),
		Editor(typeof(System.Web.UI.Design.UrlEditor), typeof(System.Drawing.Design.UITypeEditor))
		]
		public string PreviousImageUrl {
			get {
				if (this.ViewState["PreviousImageUrl"] == null) {
					return String.Empty;
				}
				else {
					return (string)this.ViewState["PreviousImageUrl"];
				}
			}
			set {
				this.ViewState["PreviousImageUrl"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Gets or sets the image used for the photo 'next' link (see PhotoNavigation property)."),
		Category("Images"),
		DefaultValue(""),
		Editor(typeof(System.Web.UI.Design.UrlEditor), typeof(System.Drawing.Design.UITypeEditor))
		]
		public string NextImageUrl {
			get {
				if (this.ViewState["NextImageUrl"] == null) {
					return String.Empty;
				}
				else {
					return (string)this.ViewState["NextImageUrl"];
				}
			}
			set {
				this.ViewState["NextImageUrl"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Gets or sets the image used for the photo 'return' link (see PhotoNavigation property)."),
		Category("Images"),
		DefaultValue(""),
		Editor(typeof(System.Web.UI.Design.UrlEditor), typeof(System.Drawing.Design.UITypeEditor))
		]
		public string ReturnImageUrl {
			get {
				if (this.ViewState["ReturnImageUrl"] == null) {
					return String.Empty;
				}
				else {
					return (string)this.ViewState["ReturnImageUrl"];
				}
			}
			set {
				this.ViewState["ReturnImageUrl"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Gets or sets the image that can be displayed next to the folder name (see DisplayFolderImage property)."),
		Category("Images"),
		DefaultValue(""),
		Editor (typeof(System.Web.UI.Design.UrlEditor), typeof(System.Drawing.Design.UITypeEditor))
		]
		public string FolderImageUrl {
			get {
				if (this.ViewState["FolderImageUrl"] == null) {
					return String.Empty;
				}
				else {
					return (string)this.ViewState["FolderImageUrl"];
				}
			}
			set {
				this.ViewState["FolderImageUrl"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Gets or sets the image that can be displayed next to the up-folder link (see DisplayFolderImage property)."),
		Category("Images"),
		DefaultValue(""),
		Editor (typeof(System.Web.UI.Design.UrlEditor), typeof(System.Drawing.Design.UITypeEditor))
		]
		public string UpFolderImageUrl {
			get {
				if (this.ViewState["UpFolderImageUrl"] == null) {
					return String.Empty;
				}
				else {
					return (string)this.ViewState["UpFolderImageUrl"];
				}
			}
			set {
				this.ViewState["UpFolderImageUrl"] = value;
				base.ChildControlsCreated = false;
			}
		}
		#endregion

		#region "Layout"
		[
		Description("Gets or sets the horizontal alignment for the gallery heading in reference to the gallery's width."),
		Category("Layout"),
		DefaultValue(HorizontalAlign.Center)
		]
		public HorizontalAlign HeadingAlign {
			get {
				if (this.ViewState["HeadingAlign"] == null) {
					return HorizontalAlign.Center;
				}
				else {
					return (HorizontalAlign)this.ViewState["HeadingAlign"];
				}
			}
			set {
				this.ViewState["HeadingAlign"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Gets or sets the horizontal alignment for the thubmails within their table area."),
		Category("Layout"),
		DefaultValue(HorizontalAlign.Center)
		]
		public HorizontalAlign ThumbnailHorizontalAlign {
			get {
				if (this.ViewState["ThumbnailHorizontalAlign"] == null) {
					return HorizontalAlign.Center;
				}
				else {
					return (HorizontalAlign)this.ViewState["ThumbnailHorizontalAlign"];
				}
			}
			set {
				this.ViewState["ThumbnailHorizontalAlign"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Gets or sets the vertical alignment for the thubmails within their table area."),
		Category("Layout"),
		DefaultValue(VerticalAlign.Middle)
		]
		public VerticalAlign ThumbnailVerticalAlign {
			get {
				if (this.ViewState["ThumbnailVerticalAlign"] == null) {
					return VerticalAlign.Middle;
				}
				else {
					return (VerticalAlign)this.ViewState["ThumbnailVerticalAlign"];
				}
			}
			set {
				this.ViewState["ThumbnailVerticalAlign"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Gets or sets the horizontal alignment for the photos' navigation links."),
		Category("Layout"),
		DefaultValue(HorizontalAlign.Center)
		]
		public HorizontalAlign NavLinksAlign {
			get {
				if (this.ViewState["NavLinksAlign"] == null) {
					return HorizontalAlign.Center;
				}
				else {
					return (HorizontalAlign)this.ViewState["NavLinksAlign"];
				}
			}
			set {
				this.ViewState["NavLinksAlign"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Gets or sets the horizontal alignment for the thumbnails' navigation links."),
		Category("Layout"),
		DefaultValue(HorizontalAlign.Center)
		]
		public HorizontalAlign ThumbnailsNavLinksAlign {
			get {
				if (this.ViewState["ThumbnailsNavLinksAlign"] == null) {
					return HorizontalAlign.Center;
				}
				else {
					return (HorizontalAlign)this.ViewState["ThumbnailsNavLinksAlign"];
				}
			}
			set {
				this.ViewState["ThumbnailsNavLinksAlign"] = value;
				base.ChildControlsCreated = false;
			}
		}

		/// <summary>
		/// Applied to each folder link and to the up-folder link as their width.
		/// </summary>
		[
		Description("Gets or sets the width of the area that will contain the folder list when to left or right of the thumbnails."),
		Category("Layout"),
		DefaultValue("140px"),
		]
		public Unit FolderListWidth {
			get {
				if (this.ViewState["FolderListWidth"] == null) {
					return Unit.Pixel(140);
				}
				else {
					return (Unit)this.ViewState["FolderListWidth"];
				}
			}
			set {
				this.ViewState["FolderListWidth"] = value;
				base.ChildControlsCreated = false;
			}
		}

		[
		Description("Gets or sets the horizontal alignment for the folder names."),
		Category("Layout"),
		DefaultValue(HorizontalAlign.Left)
		]
		public HorizontalAlign FolderHorizontalAlign {
			get {
				if (this.ViewState["FolderHorizontalAlign"] == null) {
					return HorizontalAlign.Left;
				}
				else {
					return (HorizontalAlign)this.ViewState["FolderHorizontalAlign"];
				}
			}
			set {
				this.ViewState["FolderHorizontalAlign"] = value;
				base.ChildControlsCreated = false;
			}
		}
		#endregion

		#region "Styles"
		/// <summary>
		/// Each style getter starts tracking when the control is already tracking, so changes made
		/// through the returned object are kept in view state. It also clears ChildControlsCreated
		/// on every read, because the caller may change the style.
		/// </summary>
		[
		Description("Gets or sets the style for the heading caption."),
		Category("Styles"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		PersistenceMode(PersistenceMode.InnerProperty)
		]
		public Style HeadingStyle {
			get {
				if (base.IsTrackingViewState)
					((System.Web.UI.IStateManager)this._HeadingStyle).TrackViewState();

				base.ChildControlsCreated = false;

				return this._HeadingStyle;
			}
		}

		[
		Description("Gets or sets the style for the 'return to thumbnails' caption."),
		Category("Styles"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		PersistenceMode(PersistenceMode.InnerProperty)
		]
		public Style ReturnLinkStyle {
			get {
				if (base.IsTrackingViewState)
					((System.Web.UI.IStateManager)this._ReturnLinkStyle).TrackViewState();

				base.ChildControlsCreated = false;

				return this._ReturnLinkStyle;
			}
		}

		[
		Description("Gets or sets the style for the 'previous photo' caption."),
		Category("Styles"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		PersistenceMode(PersistenceMode.InnerProperty)
		]
		public Style PreviousLinkStyle {
			get {
				if (base.IsTrackingViewState)
					((System.Web.UI.IStateManager)this._PreviousLinkStyle).TrackViewState();

				base.ChildControlsCreated = false;

				return this._PreviousLinkStyle;
			}
		}

		[
		Description("Gets or sets the style for the 'next photo' caption."),
		Category("Styles"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		PersistenceMode(PersistenceMode.InnerProperty)
		]
		public Style NextLinkStyle {
			get {
				if (base.IsTrackingViewState)
					((System.Web.UI.IStateManager)this._NextLinkStyle).TrackViewState();

				base.ChildControlsCreated = false;

				return this._NextLinkStyle;
			}
		}

		[
		Description("Gets or sets the style for the 'previous thumbnail page' caption."),
		Category("Styles"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		PersistenceMode(PersistenceMode.InnerProperty)
		]
		public Style PreviousPageLinkStyle {
			get {
				if (base.IsTrackingViewState)
					((System.Web.UI.IStateManager)this._PreviousPageLinkStyle).TrackViewState();

				base.ChildControlsCreated = false;

				return this._PreviousPageLinkStyle;
			}
		}

		[
		Description("Gets or sets the style for the 'next thumbnail page' caption."),
		Category("Styles"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		PersistenceMode(PersistenceMode.InnerProperty)
		]
		public Style NextPageLinkStyle {
			get {
				if (base.IsTrackingViewState)
					((System.Web.UI.IStateManager)this._NextPageLinkStyle).TrackViewState();

				base.ChildControlsCreated = false;

				return this._NextPageLinkStyle;
			}
		}

		[
		Description("Gets or sets the style for the actual thumbnail."),
		Category("Styles"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		PersistenceMode(PersistenceMode.InnerProperty)
		]
		public Style ThumbnailStyle {
			get {
				if (base.IsTrackingViewState)
					((System.Web.UI.IStateManager)this._ThumbnailStyle).TrackViewState();

				base.ChildControlsCreated = false;

				return this._ThumbnailStyle;
			}
		}
		
		[
		Description("Gets or sets the style for the actual photo."),
		Category("Styles"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		PersistenceMode(PersistenceMode.InnerProperty)
		]
		public Style PhotoStyle {
			get {
				if (base.IsTrackingViewState)
					((System.Web.UI.IStateManager)this._PhotoStyle).TrackViewState();

				base.ChildControlsCreated = false;

				return this._PhotoStyle;
			}
		}

		[
		Description("Gets or sets the style for the gallery name in the gallery list (used when AutoGalleryBuild is true)."),
		Category("Styles"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		PersistenceMode(PersistenceMode.InnerProperty)
		]
		public Style FolderNameStyle {
			get {
				if (base.IsTrackingViewState)
					((System.Web.UI.IStateManager)this._FolderNameStyle).TrackViewState();

				base.ChildControlsCreated = false;

				return this._FolderNameStyle;
			}
		}

		[
		Description("Gets or sets the style for the 'up-folder' link."),
		Category("Styles"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		PersistenceMode(PersistenceMode.InnerProperty)
		]
		public Style UpFolderLinkStyle {
			get {
				if (base.IsTrackingViewState)
					((System.Web.UI.IStateManager)this._UpFolderLinkStyle).TrackViewState();

				base.ChildControlsCreated = false;

				return this._UpFolderLinkStyle;
			}
		}

		[
		Description("Gets or sets the style for the current folder name when displayed in the heading."),
		Category("Styles"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		PersistenceMode(PersistenceMode.InnerProperty)
		]
		public Style FolderNameHeadingStyle {
			get {
				if (base.IsTrackingViewState)
					((System.Web.UI.IStateManager)this._FolderNameHeadingStyle).TrackViewState();

				base.ChildControlsCreated = false;

				return this._FolderNameHeadingStyle;
			}
		}

		[
		Description("Gets or sets the style for the file name that can be displayed under the thumbnails and/or photos."),
		Category("Styles"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		PersistenceMode(PersistenceMode.InnerProperty)
		]
		public Style FilenameCaptionStyle {
			get {
				if (base.IsTrackingViewState)
					((System.Web.UI.IStateManager)this._FilenameCaptionStyle).TrackViewState();

				base.ChildControlsCreated = false;

				return this._FilenameCaptionStyle;
			}
		}

		[
		Description("Gets or sets the style for the area where the folder names are displayed."),
		Category("Styles"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		PersistenceMode(PersistenceMode.InnerProperty)
		]
		public Style FolderPanelStyle {
			get {
				if (base.IsTrackingViewState)
					((System.Web.UI.IStateManager)this._FolderPanelStyle).TrackViewState();

				base.ChildControlsCreated = false;

				return this._FolderPanelStyle;
			}
		}

		[
		Description("Gets or sets the style for the area where the thumbnails are displayed."),
		Category("Styles"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		PersistenceMode(PersistenceMode.InnerProperty)
		]
		public Style ThumbnailPanelStyle {
			get {
				if (base.IsTrackingViewState)
					((System.Web.UI.IStateManager)this._ThumbnailPanelStyle).TrackViewState();

				base.ChildControlsCreated = false;

				return this._ThumbnailPanelStyle;
			}
		}
		#endregion


		/// <summary>
		/// Lists the photos of the folder at CurrentPath, writing a thumbnail for each one that
		/// needs it. Without an HttpContext it returns 51 placeholder entries, numbered 0 to 50,
		/// that carry only thumbnail names.
		/// </summary>
		protected ArrayList GetImagesForFolder(string imageFolder) {
			ArrayList returnImages = new ArrayList();

			if (this.Context != null) {
				string folderPath = this.CurrentPath;
				if (Directory.Exists(folderPath)) {
					DirectoryInfo dir = new DirectoryInfo(folderPath);
					FileInfo[] files = dir.GetFiles(this.Filter);

					foreach (FileInfo file in files) {
						// Only use files that do not begin with the thumbnail code
						if (file.Name.Substring(0, 3) != "tn_") {
							ImageFile iFile = new ImageFile();
							string thumbnailPath = "tn_" + file.Name;
							iFile.PhotoFileName = file.Name;
							iFile.ThumbnailFileName = "tn_" + file.Name;
							iFile.FileSize = file.Length;
							iFile.FileDate = file.LastWriteTime;

							// A thumbnail is written when none exists yet or when recreation is
							// forced. Otherwise the file on disk is reused, even if size settings
							// have changed.
							if (this.ForceThumbnailRecreation || !File.Exists(folderPath + Path.DirectorySeparatorChar + thumbnailPath)) {
								// Need to create a thumbnail. The photo is drawn at its full size
								// onto a 32 bpp bitmap; scaling happens only in GetThumbnailImage.
								// The photo, the bitmap and the thumbnail are released also when
								// drawing or saving fails.
								using (System.Drawing.Image photoImage = System.Drawing.Image.FromFile(folderPath + Path.DirectorySeparatorChar + file.Name))
								using (Bitmap bitImage = new Bitmap(photoImage.Width, photoImage.Height, PixelFormat.Format32bppRgb)) {
									int maxWidth, maxHeight;
									float imageAspect;
									// These are the same proportions as the single-photo view.
									// With ThumbnailMaxSize 100 on Height, a 1600 x 1200 photo
									// gives aspect 1.333 and a 133 x 100 thumbnail.
									if (this.ThumbnailMaxSizeAspect == MaxSizeAspect.Width) {
										imageAspect = (float)photoImage.Height / (float)photoImage.Width;
										maxWidth = this.ThumbnailMaxSize;
										maxHeight = (int)(maxWidth * imageAspect);
									}
									else {
										imageAspect = (float)photoImage.Width / (float)photoImage.Height;
										maxHeight = this.ThumbnailMaxSize;
										maxWidth = (int)(maxHeight * imageAspect);
									}

									// Need to plot it onto the bitmap in order to work with GetThumbnailImage
									Graphics thumbnail = Graphics.FromImage(bitImage);
									thumbnail.DrawImage(photoImage, 0, 0, photoImage.Width, photoImage.Height);
									thumbnail.Dispose();

									// Here's the call that does the real work
									using (System.Drawing.Image plottedImage = bitImage.GetThumbnailImage(maxWidth, maxHeight, null, IntPtr.Zero)) {
										// Release the Image from memory
										photoImage.Dispose();

										// Save the thumbnail to the new location
										plottedImage.Save(folderPath + Path.DirectorySeparatorChar + thumbnailPath, System.Drawing.Imaging.ImageFormat.Jpeg);
									}
								}
							}

							// Every photo that passed the tn_ check is listed, whether or not a
							// thumbnail was written this time.
							returnImages.Add(iFile);
						}
					}
				}
			}
			else {
				// Create some blank test data
				for (int i = 0; i <= 50; i++) {
					ImageFile iFile = new ImageFile();
					iFile.ThumbnailFileName = "tn_TestPhoto" + i.ToString() + ".jpg";

					returnImages.Add(iFile);
				}
			}

			return returnImages;
		}

		/// <summary>
		/// Rebuilds o_FolderList from the subfolders of CurrentPath. It is cleared first so folders
		/// of the previous location never remain.
		/// </summary>
		protected void GetFolders() {
			this.o_FolderList.Clear();
			DirectoryInfo dir = new DirectoryInfo(this.CurrentPath);
			// A missing folder has no subfolders, as GetImagesForFolder gives it no photos.
			if (!dir.Exists)
				return;
			DirectoryInfo[] folders = dir.GetDirectories();
			// Each name is added as both key and value. Only the key is used for display and as
			// the command name.
			foreach (DirectoryInfo item in folders)
				// Don't consider folders that begin with an underscore
				if (item.Name.Substring(0, 1) != "_")
					this.o_FolderList.Add(item.Name, item.Name);
		}

		protected void GetPhotos() {
			// Replaces the list object instead of clearing it, so any reference to the old list no
			// longer sees changes.
			this.o_ImageList = this.GetImagesForFolder(this.CurrentPath);
		}

		/// <summary>
		/// The top entries restore the parent folder's path and URL. The name entry is simply
		/// discarded. The stacks must not be empty here; the up-folder controls that lead here are
		/// only added while o_PathStack has entries. The lists are then reloaded and paging
		/// restarts at page 1.
		/// </summary>
		protected void NavigateUpOneFolder() {
			this.CurrentPath = (string)this.o_PathStack.Pop();
			this.CurrentUrl = (string)this.o_UrlStack.Pop();
			this.o_FolderStack.Pop();

			this.GetFolders();
			this.GetPhotos();
			this.CurrentThumbnailPage = 1;
		}

		/// <summary>
		/// Rejects null, empty, "." and "..", plus any name containing a character from
		/// Path.GetInvalidFileNameChars, which includes the directory separators. An accepted name
		/// is therefore one segment. For example, "a.jpg" passes while "sub/a.jpg" and ".." fail.
		/// </summary>
		private static bool IsPlainFileName(string name) {
			return name != null && name.Length > 0 && name != "." && name != ".."
				&& name.IndexOfAny(Path.GetInvalidFileNameChars()) < 0;
		}

		protected string GetPath(string path) {
			string physPath = "";
			
			if (this.ImagePath.Length > 8 && this.ImagePath.Substring(0, 8).ToLower() == "file:///")
				physPath = path.Substring(8);
			else
				physPath = System.Web.HttpContext.Current.Server.MapPath(path);

			return physPath;
		}

		/// <summary>
		/// Returns path unchanged, so CurrentUrl starts as ImagePath itself and grows by "/" and a
		/// folder name during navigation.
		/// </summary>
		protected string GetUrl(string path) {
			string returnPath = "";

			if (this.ImagePath.Length > 8 && this.ImagePath.Substring(0, 8).ToLower() == "file:///")
				returnPath = path;
			else
				returnPath = path;

			return returnPath;
		}

		/// <summary>
		/// Empties both lists and, with an HttpContext, resets CurrentPath and CurrentUrl to the
		/// ImagePath root before listing folders and photos. Without an HttpContext it fills five
		/// placeholder folders and 16 placeholder images instead.
		/// </summary>
		protected override void OnDataBinding(EventArgs e) {
			base.OnDataBinding(e);
			this.o_ImageList.Clear();
			this.o_FolderList.Clear();

			if (Context != null) {
				this.CurrentPath = this.GetPath(this.ImagePath);
				this.CurrentUrl = this.GetUrl(this.ImagePath);
				this.GetFolders();
				this.GetPhotos();
			}
			else {
				// Create test data
				this.o_FolderList.Add("Gallery Folder 1", GetImagesForFolder(""));
				this.o_FolderList.Add("Gallery Folder 2", GetImagesForFolder(""));
				this.o_FolderList.Add("Gallery Folder 3", GetImagesForFolder(""));
				this.o_FolderList.Add("Gallery Folder 4", GetImagesForFolder(""));
				this.o_FolderList.Add("Gallery Folder 5", GetImagesForFolder(""));

				for (int i = 0; i <= 15; i++) {
					ImageFile iFile = new ImageFile();
					iFile.ThumbnailFileName = "Image" + i.ToString() + ".jpg";
					this.o_ImageList.Add(iFile);
				}
			}
		}

		/// <summary>
		/// The command name is the photo's file name. Listeners see the click before anything
		/// changes. The switch to SinglePhoto only happens when they do not cancel it and the name
		/// passes IsPlainFileName.
		/// </summary>
		protected void imgThumbnail_Command(object sender, CommandEventArgs e) {
			// Call the thumbnail click event
			string photo = e.CommandName;
			ThumbnailClickEventArgs args = new ThumbnailClickEventArgs(photo);
			if (this.ThumbnailClick != null)
				this.ThumbnailClick(this, args);

			if (!args.Cancel && IsPlainFileName(photo)) {
				this.PhotoFileName = photo;
				this.DisplayMode = GalleryDisplayMode.SinglePhoto;
				this.ChildControlsCreated = false;
			}
		}

		/// <summary>
		/// "back" clears the photo and returns to thumbnails. Any other command name is a
		/// neighbouring photo and is shown when it is a plain file name. An empty name, from a
		/// control with no neighbour, fails that check and changes nothing.
		/// </summary>
		protected void NavigateLinks_Command(object sender, CommandEventArgs e) {
			if (e.CommandName == "back") {
				this.PhotoFileName = "";
				this.DisplayMode = GalleryDisplayMode.ThumbnailReview;
				this.ChildControlsCreated = false;
			}
			else if (IsPlainFileName(e.CommandName)) {
				this.PhotoFileName = e.CommandName;
				this.DisplayMode = GalleryDisplayMode.SinglePhoto;
				this.ChildControlsCreated = false;
			}
		}

		/// <summary>
		/// The page change goes through the CurrentThumbnailPage setter, which clears
		/// ChildControlsCreated, so the grid is rebuilt for the new page before rendering.
		/// </summary>
		protected void ThumbnailPaging_Command(object sender, CommandEventArgs e) {
			if (e.CommandName == "next") {
				// Next never goes beyond the last page, counted as RenderThumbnails counts it.
				int pageCount = (int)((float)this.o_ImageList.Count / (float)this.MaxThumbnailsPerPage + 0.99);
				// With 41 images at 20 per page, moving next from page 3 gives 4, which is clamped
				// back to 3.
				this.CurrentThumbnailPage += 1;
				if (this.CurrentThumbnailPage > pageCount)
					this.CurrentThumbnailPage = pageCount;
			}
			else {
				// Moving back from page 1 gives 0, which is clamped to 1.
				this.CurrentThumbnailPage -= 1;
				if (this.CurrentThumbnailPage < 1)
					this.CurrentThumbnailPage = 1;
			}
		}

		/// <summary>
		/// The up-folder link and the up-folder image run the same sequence, so either control
		/// behaves the same and raises UpFolderClick once per click.
		/// </summary>
		protected void lnkUpFolderLink_Click(object sender, EventArgs e) {
			System.ComponentModel.CancelEventArgs args = new System.ComponentModel.CancelEventArgs();

			if (this.UpFolderClick != null)
				this.UpFolderClick(this, args);

			if (!args.Cancel) {
				this.NavigateUpOneFolder();
				this.ChildControlsCreated = false;
			}
		}

		protected void imgUpFolder_Click(object sender, ImageClickEventArgs e) {
			System.ComponentModel.CancelEventArgs args = new System.ComponentModel.CancelEventArgs();

			if (this.UpFolderClick != null)
				this.UpFolderClick(this, args);

			if (!args.Cancel) {
				this.NavigateUpOneFolder();
				this.ChildControlsCreated = false;
			}
		}

		/// <summary>
		/// Entering a folder pushes the current path, URL and the folder name before changing
		/// anything, so NavigateUpOneFolder can restore them in reverse. A folder name that fails
		/// IsPlainFileName is ignored, which keeps CurrentPath inside the tree below ImagePath.
		/// </summary>
		protected void lnkFolder_Command(object sender, CommandEventArgs e) {
			// Push the current folder onto the stack
			FolderClickEventArgs args = new FolderClickEventArgs(e.CommandName);
			if (this.FolderClick != null)
				this.FolderClick(this, args);

			if (!args.Cancel && IsPlainFileName(e.CommandName)) {
				this.o_PathStack.Push(this.CurrentPath);
				this.o_UrlStack.Push(this.CurrentUrl);
				this.o_FolderStack.Push(e.CommandName);

				this.CurrentThumbnailPage = 1;

				// Push the selected folder
				this.CurrentPath = this.CurrentPath + Path.DirectorySeparatorChar + e.CommandName;
				this.CurrentUrl = this.CurrentUrl + "/" + e.CommandName;
				this.GetFolders();
				this.GetPhotos();

				this.ChildControlsCreated = false;
			}
		}

		/// <summary>
		/// Resets to the gallery root. The path and URL come from ImagePath again, all three stacks
		/// are emptied together, the view returns to thumbnails at page 1, and folders and photos
		/// are listed afresh.
		/// </summary>
		protected void lnkHeading_Click(object sender, EventArgs e) {
			System.ComponentModel.CancelEventArgs args = new System.ComponentModel.CancelEventArgs();

			if (this.HeadingClick != null)
				this.HeadingClick(this, args);

			if (!args.Cancel) {
				this.CurrentPath = this.GetPath(this.ImagePath);
				this.CurrentUrl = this.GetUrl(this.ImagePath);
				this.DisplayMode = GalleryDisplayMode.ThumbnailReview;
				this.o_PathStack.Clear();
				this.o_UrlStack.Clear();
				this.o_FolderStack.Clear();
				this.CurrentThumbnailPage = 1;
				this.GetFolders();
				this.GetPhotos();
				this.ChildControlsCreated = false;
			}
		}
	}
}
