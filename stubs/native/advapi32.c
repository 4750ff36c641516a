/*
 * Stand-in for advapi32.dll's RegNotifyChangeKeyValue, for Mono on Linux, where Windows DLLs do
 * not exist. Mono keeps the registry in files under ~/.mono/registry; this returns 0 at once and
 * signals the event from a thread of its own, in the caller's application domain, when anything in
 * the user's store changes (Mono gives RegistryKey no native handle, so the whole store is watched).
 */
#include <dirent.h>
#include <pthread.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/inotify.h>
#include <sys/stat.h>
#include <unistd.h>

void *mono_domain_get(void);
void *mono_thread_attach(void *domain);
void *mono_get_corlib(void);
void *mono_class_from_name(void *image, const char *name_space, const char *name);
void *mono_class_get_method_from_name(void *klass, const char *name, int param_count);
void *mono_runtime_invoke(void *method, void *obj, void **params, void **exc);

struct watch {
    void *domain;
    int fd;
    void *event;
};

static void watch_tree(int fd, const char *dir)
{
    DIR *d;
    struct dirent *entry;
    char path[4096];

    inotify_add_watch(fd, dir, IN_CLOSE_WRITE | IN_CREATE | IN_DELETE | IN_MOVED_FROM | IN_MOVED_TO);
    d = opendir(dir);
    if (!d)
        return;
    while ((entry = readdir(d)) != NULL) {
        if (entry->d_type != DT_DIR || strcmp(entry->d_name, ".") == 0 || strcmp(entry->d_name, "..") == 0)
            continue;
        snprintf(path, sizeof path, "%s/%s", dir, entry->d_name);
        watch_tree(fd, path);
    }
    closedir(d);
}

static void *wait_for_change(void *arg)
{
    struct watch *w = arg;
    char buffer[4096];
    void *klass, *method, *params[1];

    read(w->fd, buffer, sizeof buffer);
    close(w->fd);
    mono_thread_attach(w->domain);
    klass = mono_class_from_name(mono_get_corlib(), "System.Threading", "NativeEventCalls");
    method = mono_class_get_method_from_name(klass, "SetEvent_internal", 1);
    params[0] = &w->event;
    mono_runtime_invoke(method, NULL, params, NULL);
    free(w);
    return NULL;
}

int RegNotifyChangeKeyValue(void *key, int watchSubtree, int notifyFilter, void *notifyEvent, int asynchronous)
{
    char store[4096];
    const char *home = getenv("HOME");
    struct watch *w;
    pthread_t thread;

    snprintf(store, sizeof store, "%s/.mono/registry/CurrentUser", home ? home : ".");
    w = malloc(sizeof *w);
    w->domain = mono_domain_get();
    w->fd = inotify_init1(IN_CLOEXEC);
    w->event = notifyEvent;
    if (w->fd < 0) {
        free(w);
        return 1;
    }
    watch_tree(w->fd, store);
    pthread_create(&thread, NULL, wait_for_change, w);
    pthread_detach(thread);
    return 0;
}
