/*
 * Stand-in for user32.dll's SendMessage under Mono, built as libuser32.so beside ChannelExt.exe.
 * Mono's own support library only prints the call and drops the message; this hands it to Mono's
 * Windows Forms (System.Windows.Forms.XplatUI.SendMessage), which delivers it to the window's
 * procedure on the window's thread. It runs in the calling thread's current domain.
 */
#include <stddef.h>
#include <stdint.h>

/* Mono's embedding API, exported by the mono executable. */
void *mono_image_loaded(const char *name);
void *mono_class_from_name(void *image, const char *name_space, const char *name);
void *mono_class_get_method_from_name(void *klass, const char *name, int param_count);
void *mono_runtime_invoke(void *method, void *obj, void **params, void **exc);
void *mono_object_unbox(void *obj);

intptr_t SendMessage(intptr_t hwnd, uint32_t msg, intptr_t wparam, intptr_t lparam)
{
    void *image = mono_image_loaded("System.Windows.Forms");
    void *klass = image ? mono_class_from_name(image, "System.Windows.Forms", "XplatUI") : NULL;
    void *method = klass ? mono_class_get_method_from_name(klass, "SendMessage", 4) : NULL;
    void *params[] = {&hwnd, &msg, &wparam, &lparam};
    void *exc = NULL;
    void *result;
    if (!method)
        return 0;
    result = mono_runtime_invoke(method, NULL, params, &exc);
    return exc || !result ? 0 : *(intptr_t *)mono_object_unbox(result);
}
