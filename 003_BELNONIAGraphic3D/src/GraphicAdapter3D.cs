/*
 * Provides one shared adapter whose GraphicWindow is a ViewDX form created when the instance is
 * first built. GetInstance holds a static mutex around the null check, so concurrent first calls
 * create only one instance.
 */
using BELNONIA.Interfaces;
using System;
using System.Windows.Forms;

namespace BELNONIA.Graphic3D
{
    public class GraphicAdapter3D : ICRETGraphicBindingAdapter
    {
        #region Fields
        private static GraphicAdapter3D locGraphicAdapter;

        private Form _GraphicWindow;

        #endregion
        #region Constructors

        public static GraphicAdapter3D GetInstance()
        {
            locMutex.WaitOne();
            try
            {
                if (locGraphicAdapter == null)
                {
                    locGraphicAdapter = new GraphicAdapter3D();
                }
            }
            finally
            {
                locMutex.ReleaseMutex();
            }
            return locGraphicAdapter;
        }

        /// <summary>
        /// If creating ViewDX throws, the adapter is still built but GraphicWindow returns null, so
        /// callers must check it before use.
        /// </summary>
        protected GraphicAdapter3D()
        {
            try
            {
                _GraphicWindow = new ViewDX();
            }
            catch (Exception)
            {
                _GraphicWindow = null;
            }
        }

        #endregion
        #region Properties
        public Form GraphicWindow
        {
            get
            {
                return _GraphicWindow;
            }
        }
        #endregion

        /// <summary>
        /// Guards only the lazy creation in GetInstance and is released in finally, so it never
        /// stays held after that call.
        /// </summary>
        private static System.Threading.Mutex locMutex = new System.Threading.Mutex();
    }
}
