/*
 * Keeps one shared list of 3D view windows and, whenever the shared graphic objects' bounding box
 * changes, points each window's camera at the box centre from a distance that fits the box. The
 * first GetInstance call creates the list, and its constructor subscribes the handler to the
 * bounding box event.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Microsoft.DirectX;

//***************************************************************************************
//***************************************************************************************
//** 提供列表派生类ViewDXList，以及它的基类FormsList<T>。
//**
//** 功能：1、保存显示3D影像窗口信息；
//**       2、模型包围盒变化时调整对应窗口的Camera；
//**
//***************************************************************************************
//***************************************************************************************
namespace BELNONIA.Graphic3D
{
    #region 定义窗口列表基类
    /// <summary>
    /// 窗口列表基类
    /// </summary>
    public class FormsList<T> where T : System.Windows.Forms.Form
    {
        private List<T> m_List = new List<T>();

        public FormsList()
        {
        }

        public List<T> List
        {
            get { return m_List; }
        }
    }
    #endregion

    #region 定义ViewDX列表
    /// <summary>
    /// 显示3D影像窗口信息
    /// </summary>
    public class ViewDXList : FormsList<ViewDX>
    {
        private static ViewDXList m_oInstance;
        private static System.Threading.Mutex locMutex = new System.Threading.Mutex();
        /// <summary>
        /// Shared Direct3D instance whose far plane the handler moves.
        /// </summary>
        private SellaVia.DirectX.Direct3DBase m_oD3D = SellaVia.DirectX.Direct3DBase.GetInstance();

        protected ViewDXList()
        {
            // 为模型Center和Radius发生变化增加Change handler，用以调整Camera位置
            DXGraphicObjects.GetInstance().BoundingBoxChanged += new EventHandler(ViewDXList_BoundingBoxChanged);
        }

        /// <summary>
        /// The mutex stops two threads from each building an instance and subscribing the handler
        /// twice.
        /// </summary>
        public static ViewDXList GetInstance()
        {
            //下面是线程同步化
            locMutex.WaitOne();
            try
            {
                if (null == m_oInstance)
                    m_oInstance = new ViewDXList();
            }
            finally
            {
                locMutex.ReleaseMutex();
            }
            return m_oInstance;
        }

        #region evens Handler
        private void ViewDXList_BoundingBoxChanged(object sender, EventArgs e)
        {
            SellaVia.DirectX.BoundingBox oBoundBox = DXGraphicObjects.GetInstance().BoundingBox;
            // f is the largest absolute X or Y corner coordinate, and Z is ignored. For Min
            // (-3,-1) and Max (2,4), f is 4.
            float f = Math.Abs(oBoundBox.Min.X);
            f = Math.Max(Math.Abs(oBoundBox.Min.Y), f);
            f = Math.Max(Math.Abs(oBoundBox.Max.X), f);
            f = Math.Max(Math.Abs(oBoundBox.Max.Y), f);
            float ratio = (oBoundBox.Max.X - oBoundBox.Min.X) / (oBoundBox.Max.Y - oBoundBox.Min.Y);
            // This is the distance at which a half-width of f spans 15 degrees: 4 / tan 15° ≈
            // 14.93.
            float defaultRadius = (float)(f / Math.Tan(15 * Math.PI / 180));

		    // With no windows in the list, neither the cameras nor the far plane change.
		    for( int i= 0 ; i < this.List.Count ; i++)
		    {
		        ViewDX oViewDX = this.List[i];
		        oViewDX.DXGraphic.D3DCamera.DefaultRadius = defaultRadius;
                oViewDX.DXGraphic.D3DCamera.SetModelCenter(new Vector3(
                    (oBoundBox.Min.X + oBoundBox.Max.X) / 2.0f,
                    (oBoundBox.Min.Y + oBoundBox.Max.Y) / 2.0f,
                    (oBoundBox.Min.Z + oBoundBox.Max.Z) / 2.0f));
                // The far plane is ten times the radius, e.g. ≈149.3. The same value is written on
                // every pass.
                m_oD3D.ZFarPlane = 10*defaultRadius;
            }
        }
        #endregion
    }
    #endregion
}
