/*
 * Plays a video source on a background thread. Play stops any earlier run, then Run takes one of
 * two paths. RunStream opens the URL through libavformat. When en_remove is 1, RunFrames reads raw
 * bytes with avio, Strip removes each frame's header and tail, and a parser cuts the H.264 into
 * packets. Both paths feed Decode, and Show scales each picture to the SDLHelper's current size as
 * BGRA and draws it under the helper's lock. The thread goes on only while the thread field still
 * names it.
 */
using System;
using System.Collections.Generic;
using System.Threading;
using FFmpeg.AutoGen;

namespace pod
{
    /// <summary>
    /// Network video: FFmpeg decodes the stream on a thread of its own and hands each picture to
    /// SDLHelper. With en_remove = 1 the stream comes as frames of pack_lenth bytes, each with
    /// head_lenth header and end_lenth tail bytes: those are stripped and the H.264 between is
    /// parsed and decoded.
    /// </summary>
    public unsafe class codec
    {
        /// <summary>
        /// Run reads en_remove once for each run, while Strip reads the three lengths on every
        /// byte. pack_lenth must stay above 0, or the modulo in Strip throws.
        /// </summary>
        public int en_remove, end_lenth, pack_lenth = 128, head_lenth;
        /// <summary>
        /// This is the position of the next input byte inside the current frame, from 0 to
        /// pack_lenth - 1, and it is kept across reads. Play resets it, so the first byte read is
        /// taken as the first byte of a frame.
        /// </summary>
        int framePos;
        volatile Thread thread;
        volatile bool paused;
        SDLHelper sdl;
        SwsContext* sws;   // kept from run to run; sws_getCachedContext remakes it when sizes change
        byte[] picture = new byte[0];

        static codec()
        {
            // Debian's FFmpeg 5.1 under the 7.1 bindings; dlopen finds the sonames.
            ffmpeg.RootPath = "";
            ffmpeg.LibraryVersionMap["avcodec"] = 59;
            ffmpeg.LibraryVersionMap["avformat"] = 59;
            ffmpeg.LibraryVersionMap["avdevice"] = 59;
            ffmpeg.LibraryVersionMap["avutil"] = 57;
            ffmpeg.LibraryVersionMap["swscale"] = 6;
            ffmpeg.LibraryVersionMap["swresample"] = 4;
        }

        public bool IsRun { get { return thread != null && thread.IsAlive; } }

        public void Start(string url, SDLHelper sdlVideo)
        {
            Play(url, null, null, sdlVideo);
        }

        protected void Play(string url, string format, Dictionary<string, string> options, SDLHelper sdlVideo)
        {
            // Only one decoding thread stays current: the old one is told to end before the new
            // fields are set.
            Stop();
            sdl = sdlVideo;
            paused = false;
            framePos = 0;
            thread = new Thread(() => Run(url, format, options)) { IsBackground = true };
            thread.Start();
        }

        public void Stop()
        {
            // A decoding thread that finds itself no longer the current one ends.
            Thread t = thread;
            // Clearing the field first lets the running thread see that it is no longer current.
            // Join then waits at most three seconds and returns even if the thread is still
            // blocked in a read.
            thread = null;
            if (t != null) t.Join(3000);
        }

        public void Pause() { paused = true; }

        public void GoOn() { paused = false; }

        void Run(string url, string format, Dictionary<string, string> options)
        {
            AVDictionary* opts = null;
            // A network stream that stops sending ends the playback after two seconds.
            ffmpeg.av_dict_set(&opts, "timeout", "2000000", 0);
            if (options != null) foreach (var o in options) ffmpeg.av_dict_set(&opts, o.Key, o.Value, 0);
            AVPacket* pkt = ffmpeg.av_packet_alloc();
            AVFrame* frame = ffmpeg.av_frame_alloc();
            AVCodecContext* ctx = null;
            try
            {
                if (en_remove == 1) RunFrames(url, &opts, pkt, frame, ref ctx);
                else RunStream(url, format, &opts, pkt, frame, ref ctx);
            }
            finally
            {
                ffmpeg.av_dict_free(&opts);
                ffmpeg.avcodec_free_context(&ctx);
                ffmpeg.av_frame_free(&frame);
                ffmpeg.av_packet_free(&pkt);
            }
        }

        void RunStream(string url, string format, AVDictionary** opts, AVPacket* pkt, AVFrame* frame, ref AVCodecContext* ctx)
        {
            if (format != null) ffmpeg.avdevice_register_all();
            AVFormatContext* fc = null;
            if (ffmpeg.avformat_open_input(&fc, url, format == null ? null : ffmpeg.av_find_input_format(format), opts) < 0) return;
            AVCodec* decoder = null;
            int index = ffmpeg.av_find_best_stream(fc, AVMediaType.AVMEDIA_TYPE_VIDEO, -1, -1, &decoder, 0);
            if (index >= 0 && (ctx = Open(decoder)) != null)
                while (thread == Thread.CurrentThread && ffmpeg.av_read_frame(fc, pkt) >= 0)
                {
                    if (pkt->stream_index == index) Decode(ctx, pkt, frame);
                    ffmpeg.av_packet_unref(pkt);
                }
            ffmpeg.avformat_close_input(&fc);
        }

        void RunFrames(string url, AVDictionary** opts, AVPacket* pkt, AVFrame* frame, ref AVCodecContext* ctx)
        {
            AVIOContext* io = null;
            if (ffmpeg.avio_open2(&io, url, ffmpeg.AVIO_FLAG_READ, null, opts) < 0) return;
            AVCodec* decoder = ffmpeg.avcodec_find_decoder(AVCodecID.AV_CODEC_ID_H264);
            AVCodecParserContext* parser = ffmpeg.av_parser_init((int)AVCodecID.AV_CODEC_ID_H264);
            ctx = Open(decoder);
            var input = new byte[4096];
            var h264 = new List<byte>();
            int n;
            while (thread == Thread.CurrentThread && ctx != null)
            {
                fixed (byte* p = input) n = ffmpeg.avio_read(io, p, input.Length);
                // A result of zero or an error code ends the playback.
                if (n <= 0) break;
                h264.Clear();
                Strip(input, n, h264);
                byte[] data = h264.ToArray();
                fixed (byte* d = data)
                {
                    int at = 0;
                    do
                    {
                        byte* o; int size;
                        // The parser returns how many input bytes it used and sets size only once
                        // it holds a whole packet. A continue inside a do-while jumps to the test,
                        // so the loop ends only when all stripped bytes are used. The parser keeps
                        // a partial packet for the next read.
                        at += ffmpeg.av_parser_parse2(parser, ctx, &o, &size, d + at, data.Length - at, ffmpeg.AV_NOPTS_VALUE, ffmpeg.AV_NOPTS_VALUE, 0);
                        if (size == 0) continue;
                        pkt->data = o;
                        pkt->size = size;
                        Decode(ctx, pkt, frame);
                    } while (at < data.Length);
                }
            }
            ffmpeg.av_parser_close(parser);
            ffmpeg.avio_closep(&io);
        }

        /// <summary>Keeps the bytes of each pack_lenth frame between its header and its tail, across reads.</summary>
        internal void Strip(byte[] input, int count, List<byte> output)
        {
            for (int i = 0; i < count; i++)
            {
                // Example: with pack_lenth 128, head_lenth 4 and end_lenth 2, positions 4 to 125
                // are kept, 122 bytes a frame. A frame split across two reads continues at the
                // saved framePos.
                if (framePos >= head_lenth && framePos < pack_lenth - end_lenth) output.Add(input[i]);
                framePos = (framePos + 1) % pack_lenth;
            }
        }

        static AVCodecContext* Open(AVCodec* decoder)
        {
            AVCodecContext* ctx = ffmpeg.avcodec_alloc_context3(decoder);
            // A decoder that fails to open is freed, which sets ctx to null, so callers test for
            // null rather than for an error code.
            if (ffmpeg.avcodec_open2(ctx, decoder, null) < 0) ffmpeg.avcodec_free_context(&ctx);
            return ctx;
        }

        void Decode(AVCodecContext* ctx, AVPacket* pkt, AVFrame* frame)
        {
            if (ffmpeg.avcodec_send_packet(ctx, pkt) < 0) return;
            while (ffmpeg.avcodec_receive_frame(ctx, frame) == 0)
            {
                // Paused frames are still decoded and then dropped, so the decoder stays in step
                // and playback resumes at once on GoOn.
                if (!paused) Show(frame);
                ffmpeg.av_frame_unref(frame);
            }
        }

        /// <summary>Scales the picture to the video area as BGRA and shows it.</summary>
        void Show(AVFrame* frame)
        {
            // Holding the helper's lock stops SDL_Init from replacing the texture or changing
            // Width and Height between scaling and drawing.
            lock (sdl.Lock)
            {
                int w = sdl.Width, h = sdl.Height;
                sws = ffmpeg.sws_getCachedContext(sws, frame->width, frame->height, (AVPixelFormat)frame->format, w, h, AVPixelFormat.AV_PIX_FMT_BGRA, ffmpeg.SWS_BILINEAR, null, null, null);
                // A 640 x 480 area needs 1,228,800 bytes, and the buffer is made again only when
                // the area's size changes.
                if (picture.Length != w * h * 4) picture = new byte[w * h * 4];
                fixed (byte* p = picture)
                {
                    byte*[] dst = { p, null, null, null };
                    int[] pitch = { w * 4, 0, 0, 0 };
                    ffmpeg.sws_scale(sws, frame->data, frame->linesize, 0, frame->height, dst, pitch);
                    sdl.Show((IntPtr)p, w * 4);
                }
            }
        }
    }
}
