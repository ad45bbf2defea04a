// Focus: darkens all outside a box. Outside the box the output is the input times opacity,
// inside it is transparent. Compiled with: fxc /T ps_2_0 /E main /Fo Focus.ps Focus.fx

sampler2D input : register(s0);

// Box left, top, width and height, and the window's size, in pixels.
float cx : register(c0);
float cy : register(c1);
float cr : register(c2);
float cb : register(c3);
float fw : register(c4);
float fh : register(c5);
float opacity : register(c6);

float4 main(float2 uv : TEXCOORD) : COLOR
{
    float2 p = uv * float2(fw, fh);
    // 1 inside the box, 0 outside.
    float inside = step(cx, p.x) * step(p.x, cx + cr) * step(cy, p.y) * step(p.y, cy + cb);
    // The colours are premultiplied, so all four channels scale together.
    return tex2D(input, uv) * opacity * (1 - inside);
}
