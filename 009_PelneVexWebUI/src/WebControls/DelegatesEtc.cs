/*
 * Declares the delegates, option enumerations and event-argument classes used by the gallery
 * controls. Each argument class derives from CancelEventArgs, so a handler can set Cancel. A
 * handler can also read or replace the single folder or file name that the class carries.
 */
using System.ComponentModel;

namespace PelneVex.Web.UI.WebControls {
  #region Delegates
  public delegate void FolderClickEventHandler(object sender, FolderClickEventArgs e);
  public delegate void FolderRenderEventHandler(object sender, FolderRenderEventArgs e);
  public delegate void ThumbnailClickEventHandler(object sender, ThumbnailClickEventArgs e);
  public delegate void ThumbnailRenderEventHandler(object sender, ThumbnailRenderEventArgs e);
  #endregion

  #region Enumerations
  /// <summary>
  /// Members take the default integer values 0, 1, 2 and so on in declared order, so reordering or
  /// inserting members changes the numbers of the existing ones.
  /// </summary>
  public enum FolderListPosition {
    Top,
    Left,
    Right,
    Bottom
  }

  public enum FolderNameDisplay {
    BelowHeading,
    NoDisplay
  }

  public enum FolderSection {
    Show,
    Hide,
    ShowTopLevelOnly
  }
    
  public enum GalleryDisplayMode {
    ThumbnailReview,
    SinglePhoto
  }

  public enum MaxSizeAspect {
    Height,
    Width
  } 
    
  public enum NavigationDisplay {
    DisplayAsLinks,
    DisplayAsImages
  }

  public enum ThumbnailSection {
    Show,
    Hide,
    HideTopLevelOnly
  }

  public enum UpFolderLinkPosition {
    AboveFolders,
    BelowFolders
  }
  #endregion

  #region Event Arguments
  public class FolderClickEventArgs : CancelEventArgs {
    /// <summary>
    /// The empty-string initializer is always replaced by the constructor argument, so passing null
    /// leaves the name null.
    /// </summary>
    protected string _FolderName = "";

    public FolderClickEventArgs(string folderName) {
      _FolderName = folderName;
    }

    /// <summary>
    /// The setter lets a handler replace the name after construction.
    /// </summary>
    public string FolderName {
      get { return _FolderName; }
      set { _FolderName = value; }
    }
  }

  public class FolderRenderEventArgs : CancelEventArgs {
    protected string _FolderName = "";

    public FolderRenderEventArgs(string folderName) {
      _FolderName = folderName;
    }

    public string FolderName {
      get { return _FolderName; }
      set { _FolderName = value; }
    }
  }

  public class ThumbnailClickEventArgs : CancelEventArgs {
    /// <summary>
    /// Holds the photo file name passed to the constructor, which may be null.
    /// </summary>
    protected string _PhotoFileName = "";

    public ThumbnailClickEventArgs(string photoFileName) {
      _PhotoFileName = photoFileName;
    }

    public string PhotoFileName {
      get { return _PhotoFileName; }
      set { _PhotoFileName = value; }
    }
  }

  public class ThumbnailRenderEventArgs : CancelEventArgs {
    /// <summary>
    /// Like the other argument classes, this stores exactly the constructor value, with no checks
    /// on its contents.
    /// </summary>
    protected string _ThumbnailFileName = "";

    public ThumbnailRenderEventArgs(string thumbnailFileName) {
      _ThumbnailFileName = thumbnailFileName;
    }

    public string ThumbnailFileName {
      get { return _ThumbnailFileName; }
      set { _ThumbnailFileName = value; }
    }
  }
  #endregion
}
