// Stand-in for DevExpress WinForms (DevExpress.Utils.ImageCollection), written from the suite's callers.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.Utils
{
    /// <summary>Serialized image list content; holds the images it carries.</summary>
    [Serializable]
    public class ImageCollectionStreamer
    {
        public ImageCollectionStreamer() { Images = new List<Image>(); }
        public ImageCollectionStreamer(ImageCollection owner) : this() { if (owner != null) foreach (Image i in owner.Images) Images.Add(i); }
        public List<Image> Images { get; private set; }
    }

    /// <summary>An image list: images by index or key, a common size.</summary>
    public class ImageCollection : Component, ISupportInitialize
    {
        readonly Images images;
        Size imageSize = new Size(16, 16);
        public ImageCollection() { images = new Images(this); }
        public ImageCollection(IContainer container) : this() { container?.Add(this); }

        public Images Images { get { return images; } }
        public Size ImageSize { get { return imageSize; } set { imageSize = value; } }
        public Color TransparentColor { get; set; }
        public bool IsDpiAware { get; set; }

        [Browsable(false)]
        public ImageCollectionStreamer ImageStream
        {
            get { return new ImageCollectionStreamer(this); }
            set { if (value == null) return; images.Clear(); foreach (var i in value.Images) images.Add(i); }
        }

        public void AddImage(Image image) { images.Add(image); }
        public void AddImage(Image image, string name) { images.Add(image, name); }
        public void InsertImage(Image image, string name, Type t, int index) { images.Insert(index, image, name); }
        public void Clear() { images.Clear(); }
        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>A WinForms ImageList holding the same images (for stock controls).</summary>
        public ImageList ToImageList()
        {
            var il = new ImageList { ImageSize = imageSize, ColorDepth = ColorDepth.Depth32Bit };
            for (int i = 0; i < images.Count; i++) il.Images.Add(images.Keys[i] ?? "", images[i]);
            return il;
        }

        public static Image GetImageListImage(object list, int index)
        {
            if (index < 0 || list == null) return null;
            var ic = list as ImageCollection;
            if (ic != null) return index < ic.Images.Count ? ic.Images[index] : null;
            var il = list as ImageList;
            if (il != null) return index < il.Images.Count ? il.Images[index] : null;
            var l = list as IList;
            if (l != null && index < l.Count) return l[index] as Image;
            return null;
        }
        public static int GetImageListImageCount(object list)
        {
            var ic = list as ImageCollection; if (ic != null) return ic.Images.Count;
            var il = list as ImageList; if (il != null) return il.Images.Count;
            return 0;
        }
        public static Size GetImageListSize(object list)
        {
            var ic = list as ImageCollection; if (ic != null) return ic.ImageSize;
            var il = list as ImageList; if (il != null) return il.ImageSize;
            return Size.Empty;
        }
        public static bool IsImageListImageExists(object list, int index) { return GetImageListImage(list, index) != null; }
    }

    /// <summary>The images of an ImageCollection, with optional keys.</summary>
    public class Images : IList
    {
        readonly List<Image> list = new List<Image>();
        readonly List<string> keys = new List<string>();
        readonly ImageCollection owner;
        internal Images(ImageCollection owner) { this.owner = owner; }
        internal List<string> Keys { get { return keys; } }

        public Image this[int index] { get { return index >= 0 && index < list.Count ? list[index] : null; } set { list[index] = value; } }
        public Image this[string key] { get { int i = keys.IndexOf(key); return i < 0 ? null : list[i]; } }
        object IList.this[int index] { get { return this[index]; } set { list[index] = (Image)value; } }
        public int Count { get { return list.Count; } }
        public int Add(Image image) { return Add(image, null); }
        public int Add(Image image, string key) { list.Add(image); keys.Add(key); return list.Count - 1; }
        public void AddRange(IEnumerable<Image> items) { foreach (var i in items) Add(i); }
        public void Insert(int index, Image image, string key) { list.Insert(index, image); keys.Insert(index, key); }
        public void SetKeyName(int index, string name) { if (index >= 0 && index < keys.Count) keys[index] = name; }
        public int IndexOfKey(string key) { return keys.IndexOf(key); }
        public bool ContainsKey(string key) { return keys.Contains(key); }
        public void RemoveAt(int index) { list.RemoveAt(index); keys.RemoveAt(index); }
        public void Remove(Image image) { int i = list.IndexOf(image); if (i >= 0) RemoveAt(i); }
        public void Clear() { list.Clear(); keys.Clear(); }
        public int IndexOf(Image image) { return list.IndexOf(image); }
        public bool Contains(Image image) { return list.Contains(image); }
        public IEnumerator GetEnumerator() { return list.GetEnumerator(); }

        int IList.Add(object value) { return Add((Image)value); }
        bool IList.Contains(object value) { return list.Contains(value as Image); }
        int IList.IndexOf(object value) { return list.IndexOf(value as Image); }
        void IList.Insert(int index, object value) { Insert(index, (Image)value, null); }
        void IList.Remove(object value) { Remove(value as Image); }
        bool IList.IsFixedSize { get { return false; } }
        bool IList.IsReadOnly { get { return false; } }
        void ICollection.CopyTo(Array array, int index) { ((ICollection)list).CopyTo(array, index); }
        bool ICollection.IsSynchronized { get { return false; } }
        object ICollection.SyncRoot { get { return list; } }
    }
}
