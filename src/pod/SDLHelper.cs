using System;
using System.Runtime.InteropServices;

namespace pod
{
    /// <summary>
    /// Draws decoded pictures into the video area through SDL2: a window made from the control's
    /// handle, a renderer and a BGRA texture of the area's size. SDL_Init again after a resize
    /// replaces them; codec draws under the same lock.
    /// </summary>
    public class SDLHelper
    {
        const string Lib = "libSDL2-2.0.so.0";
        const uint SDL_INIT_VIDEO = 0x20;
        const uint SDL_PIXELFORMAT_ARGB8888 = 0x16362004;
        const int SDL_TEXTUREACCESS_STREAMING = 1;

        [DllImport(Lib, EntryPoint = "SDL_Init")] static extern int Init(uint flags);
        [DllImport(Lib)] static extern bool SDL_SetHint(string name, string value);
        [DllImport(Lib)] static extern IntPtr SDL_CreateWindowFrom(IntPtr data);
        [DllImport(Lib)] static extern void SDL_DestroyWindow(IntPtr window);
        [DllImport(Lib)] static extern IntPtr SDL_CreateRenderer(IntPtr window, int index, uint flags);
        [DllImport(Lib)] static extern void SDL_DestroyRenderer(IntPtr renderer);
        [DllImport(Lib)] static extern IntPtr SDL_CreateTexture(IntPtr renderer, uint format, int access, int w, int h);
        [DllImport(Lib)] static extern void SDL_DestroyTexture(IntPtr texture);
        [DllImport(Lib)] static extern int SDL_UpdateTexture(IntPtr texture, IntPtr rect, IntPtr pixels, int pitch);
        [DllImport(Lib)] static extern int SDL_RenderCopy(IntPtr renderer, IntPtr texture, IntPtr src, IntPtr dst);
        [DllImport(Lib)] static extern void SDL_RenderPresent(IntPtr renderer);

        IntPtr window, renderer, texture;
        public readonly object Lock = new object();
        public int Width { get; private set; }
        public int Height { get; private set; }

        // Software drawing: the control's window may not suit OpenGL.
        static SDLHelper() { SDL_SetHint("SDL_FRAMEBUFFER_ACCELERATION", "0"); }

        public int SDL_Init(int width, int height, IntPtr handle)
        {
            lock (Lock)
            {
                if (window == IntPtr.Zero && Init(SDL_INIT_VIDEO) < 0) return -1;
                if (texture != IntPtr.Zero) SDL_DestroyTexture(texture);
                if (renderer != IntPtr.Zero) SDL_DestroyRenderer(renderer);
                if (window != IntPtr.Zero) SDL_DestroyWindow(window);
                Width = Math.Max(width, 2) & ~1;
                Height = Math.Max(height, 2) & ~1;
                window = SDL_CreateWindowFrom(handle);
                renderer = SDL_CreateRenderer(window, -1, 1);
                texture = SDL_CreateTexture(renderer, SDL_PIXELFORMAT_ARGB8888, SDL_TEXTUREACCESS_STREAMING, Width, Height);
                return texture == IntPtr.Zero ? -1 : 0;
            }
        }

        /// <summary>Shows one BGRA picture of Width x Height; the caller holds Lock.</summary>
        public void Show(IntPtr pixels, int pitch)
        {
            if (texture == IntPtr.Zero) return;
            SDL_UpdateTexture(texture, IntPtr.Zero, pixels, pitch);
            SDL_RenderCopy(renderer, texture, IntPtr.Zero, IntPtr.Zero);
            SDL_RenderPresent(renderer);
        }
    }
}
