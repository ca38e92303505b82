// Stand-in for DevExpress.Utils.ImageCollectionStreamer: the image list a printing link keeps in
// the form's resources ("PrintableComponentLink1.ImageStream").
using System;
using System.Collections.Generic;
using System.Drawing;

namespace DevExpress.Utils
{
    [Serializable]
    public class ImageCollectionStreamer
    {
        public List<Image> Images { get; } = new List<Image>();
    }
}
