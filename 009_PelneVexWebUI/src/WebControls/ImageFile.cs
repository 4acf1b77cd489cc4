/*
 * Holds one image's photo and thumbnail file names, size and date as a serializable object whose
 * values start as fixed defaults until set.
 */
using System;

namespace PelneVex.Web.UI.WebControls
{
    [Serializable()]
    public class ImageFile
    {	
        protected string _PhotoFileName = "image.jpg";
        protected string _ThumbnailFileName = "thumbnail.jpg";
        protected long _FileSize = 1000;
        /// <summary>
        /// Evaluated per instance, so each object's default date is its own local creation time,
        /// not a file's date.
        /// </summary>
        protected DateTime _FileDate = DateTime.Now;

        public ImageFile()
        {			
        }

        public string PhotoFileName
        {
            get { return _PhotoFileName;  }
            set { _PhotoFileName = value; }
        }

        public string ThumbnailFileName
        {
            get { return _ThumbnailFileName;  }
            set { _ThumbnailFileName = value; }
        }

        /// <summary>
        /// Accepts any value, including negative sizes, without checking.
        /// </summary>
        public long FileSize
        {
            get { return _FileSize;  }
            set { _FileSize = value; }
        }

        public DateTime FileDate
        {
            get { return _FileDate;  }
            set { _FileDate = value; }
        }
    }
}
